' Chooses and applies the UI language for the current thread, and maps between region GeoIDs and
' country display names. The stored language code comes from the registry: for a service, a
' machine-wide service setting is checked first, then the user's own setting. That code is applied
' to the thread's culture and UI culture and published in a process environment variable. The
' previous culture names are kept in module fields so UninitializeCulture can restore them, so one
' of the Initialize methods must run before it. Installed languages are read once from a machine
' registry key into a cached LanguageItem list. The Localize routines copy culture-dependent
' project resources into the Infragistics toolbar and explorer-bar customizers, so they follow
' whichever UI culture is active when they are called.
Option Strict On
Option Explicit On

Imports System.Globalization
Imports System.Resources
Imports System.Threading
Imports Infragistics.Shared
Imports Infragistics.Win.UltraWinToolbars
Imports Microsoft.Win32

Imports Galtarix.Cascade.Project.Infragistics


''' <summary>
''' Module members are shared, so the saved culture names and the cached language list are
''' process-wide state. The cultures they describe are set only on whichever thread called
''' InitializeCulture.
''' </summary>
Public Module Culture

#Region "Data members"

    ''' <summary>
    ''' Holds the CurrentCulture name captured by InitializeCultureInternal on every path through
    ''' it. It stays Nothing until one of the Initialize methods runs, and UninitializeCulture reads
    ''' it without checking.
    ''' </summary>
    Private m_oldCulture As String
    ''' <summary>
    ''' Holds the CurrentUICulture name captured alongside m_oldCulture. It is also the value
    ''' published in the environment variable when no stored language is found.
    ''' </summary>
    Private m_oldUICulture As String

    ''' <summary>
    ''' Sets a variable for this process only. The framework's call in place of kernel32's
    ''' SetEnvironmentVariableA, which Mono does not have.
    ''' </summary>
    Private Sub SetEnvironmentVariable(ByVal lpName As String, ByVal lpValue As String)
        ' Passing an empty string or Nothing as the value deletes the variable rather than storing
        ' an empty one.
        Environment.SetEnvironmentVariable(lpName, lpValue)
    End Sub

#End Region

#Region "Country/Language handling function"

    ''' <summary>
    ''' Returns a localized country name for a GeoID, or an empty string when no region matches. IDs
    ''' of 1000000 and above are not real GeoIDs. They encode a compatibility entry that is rendered
    ''' as the resource prefix followed by the offset. CountryName2GeoID reverses this mapping.
    ''' </summary>
    Public Function GeoID2CountryName(ByVal GeoID As Integer) As String
        ' Worked example: GeoID 1000042 is at or above the threshold, so the result is the
        ' CompatibilityCountry text followed by "42". Real GeoIDs never go through the culture
        ' scan on this path.
        If GeoID >= 1000000 Then
            Return My.Resources.modCulture_lng.CompatibilityCountry & (GeoID - 1000000).ToString()
        End If

        ' Look for the countryname
        For Each Culture As Globalization.CultureInfo In Globalization.CultureInfo.GetCultures(CultureTypes.AllCultures)
            ' Neutral cultures and the invariant culture (empty name) are skipped because
            ' RegionInfo cannot be built from their names and would throw. Only specific cultures
            ' such as "de-AT" reach the constructor.
            If (Not Culture.IsNeutralCulture) AndAlso (Culture.Name <> "") Then
                Dim region As New RegionInfo(Culture.Name)
                ' Many specific cultures share one region (for example several languages spoken in
                ' the same country), so several iterations can match. The first culture returned
                ' by GetCultures decides which RegionInfo is used. DisplayName is the framework's
                ' localized name, so the text depends on the framework's display language.
                If region.GeoId = GeoID Then
                    Return region.DisplayName
                End If
            End If
        Next
        ' Reached for any GeoID below 1000000 that no specific culture maps to, including zero and
        ' negative values.
        Return ""
    End Function

    ''' <summary>
    ''' Inverse of GeoID2CountryName: turns a display name back into a GeoID, or -1 when nothing
    ''' matches. The comparison is an exact, case-sensitive string equality. The name must therefore
    ''' be the same DisplayName text GeoID2CountryName produced under the same display language. A
    ''' Nothing argument fails at StartsWith.
    ''' </summary>
    Public Function CountryName2GeoID(ByVal CountryName As String) As Integer
        ' Names starting with the compatibility prefix are decoded arithmetically instead of being
        ' looked up among the cultures.
        If CountryName.StartsWith(My.Resources.modCulture_lng.CompatibilityCountry) Then
            ' Replace removes every occurrence of the prefix, then CInt parses what remains.
            ' Example: prefix followed by "42" gives 42 + 1000000 = 1000042. If the remainder is
            ' not a number, CInt throws an InvalidCastException to the caller.
            Return CInt(Replace(CountryName, My.Resources.modCulture_lng.CompatibilityCountry, "")) + 1000000
        End If
        ' Look for the countryname
        For Each Culture As Globalization.CultureInfo In Globalization.CultureInfo.GetCultures(CultureTypes.AllCultures)

            If (Not Culture.IsNeutralCulture) AndAlso (Culture.Name <> "") Then
                Dim region As New RegionInfo(Culture.Name)
                ' Matching on DisplayName again means the first culture whose region has this name
                ' wins. All cultures of one region carry the same GeoId, so the order does not
                ' change the result.
                If region.DisplayName = CountryName Then
                    Return region.GeoId
                End If
            End If
        Next
        ' -1 marks no match. It cannot collide with the compatibility range, which starts at
        ' 1000000.
        Return -1

    End Function

#End Region

#Region "Language handling functions"

    ''' <summary>
    ''' Lazily built list of LanguageItem objects. The key argument is used only on the first call.
    ''' Later calls return the cached list even if a different key is passed, because nothing here
    ''' ever clears m_InstalledLanguages.
    ''' </summary>
    Public ReadOnly Property InstalledLanguages(ByVal sRegKeyCurrentLanguage As String) As ArrayList
        Get
            ' A Nothing field is the only trigger for building the list. Once InitLanguageArray
            ' has run, even a list holding just the default entry counts as built.
            If m_InstalledLanguages Is Nothing Then
                InitLanguageArray(sRegKeyCurrentLanguage)
            End If
            Return m_InstalledLanguages
        End Get
    End Property

    ''' <summary>
    ''' Backing list for InstalledLanguages. It is created at the start of InitLanguageArray, so it
    ''' is non-Nothing afterwards even if reading the registry failed.
    ''' </summary>
    Private m_InstalledLanguages As ArrayList

    ''' <summary>
    ''' Fills m_InstalledLanguages from a key under HKEY_LOCAL_MACHINE. Each value under that key is
    ''' one language: the value name is the language ID and the value data is its display name. The
    ''' default-language entry always comes first, ahead of any registry entries.
    ''' </summary>
    Private Sub InitLanguageArray(ByVal sRegKeyCurrentLanguage As String)
        m_InstalledLanguages = New ArrayList()
        Dim languageKey As RegistryKey
        Dim li As LanguageItem
        Dim strValue As String
        Dim strName As String = My.Resources.modCulture_lng.DefaultLanguage
        ' The default entry has an empty LanguageId. This matches GetActiveLanguage and
        ' InitializeCultureInternal, which treat an empty stored language as "keep the current
        ' culture". Storing this item's ID through SetActiveLanguage therefore selects the
        ' default.
        li = New LanguageItem(strName, "")
        m_InstalledLanguages.Add(li)
        Try
            ' A missing key gives Nothing rather than an exception, and the list then contains
            ' only the default entry.
            languageKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(sRegKeyCurrentLanguage)
            If Not languageKey Is Nothing Then
                Dim values() As String = languageKey.GetValueNames()
                Dim counter As Integer
                ' Entries are added in the order GetValueNames returns them. Nothing here sorts
                ' them, even though LanguageItem implements IComparable.
                For counter = 0 To values.GetLength(0) - 1
                    strValue = values(counter)
                    ' CStr converts non-string registry data (for example a DWORD) to text. An
                    ' unconvertible value throws, and that throw lands in the Catch below.
                    strName = CStr(languageKey.GetValue(strValue))
                    ' Example: a value named "fr-FR" with empty data becomes LanguageItem("fr-FR",
                    ' "fr-FR"), so the raw ID is shown as the display name.
                    If Len(strName) = 0 Then strName = strValue ' fallback to culture ID if necessary
                    li = New LanguageItem(strName, strValue)
                    m_InstalledLanguages.Add(li)
                Next
                languageKey.Close()
            End If
        Catch ex As Exception
            ' Any failure is reported through the error dialog and then swallowed. The list keeps
            ' the default entry plus whatever entries were added before the failure.
            dlgErrorMessage.ShowErrorEx(ex, "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Returns the culture name the application UI should use: the user's stored language if there
    ''' is one, otherwise the culture currently in effect. Example: with no stored value on an en-US
    ''' thread, the result is "en-US".
    ''' </summary>
    Public Function GetApplicationUILanguage(ByVal sRegKeyCurrentLanguage As String) As String
        Dim strCurrentLanguage As String = GetActiveLanguage(sRegKeyCurrentLanguage)

        If strCurrentLanguage = String.Empty Then
            ' Application.CurrentCulture reflects the current thread's culture. If
            ' InitializeCulture already applied a stored language, the first branch has returned
            ' it anyway.
            strCurrentLanguage = Application.CurrentCulture.Name
        End If

        Return strCurrentLanguage
    End Function

    ''' <summary>
    ''' Reads the "Language" value from the given key under HKEY_CURRENT_USER. Every failure mode
    ''' yields an empty string: a key that cannot be opened, a missing key, or a missing value
    ''' (through the GetValue default). Callers cannot tell "not set" apart from "unreadable".
    ''' </summary>
    Public Function GetActiveLanguage(ByVal sRegKeyCurrentLanguage As String) As String
        Dim UserKey As RegistryKey = Microsoft.Win32.Registry.CurrentUser
        Dim OurKey As RegistryKey
        Try
            ' OpenSubKey opens read-only. Exceptions such as lacking permission are caught, and
            ' the method reports them as no language.
            OurKey = UserKey.OpenSubKey(sRegKeyCurrentLanguage)
        Catch
            Return ""
        End Try

        If OurKey Is Nothing Then
            Return ""
        End If

        ' ToString turns any stored data type into text. The key is closed straight after reading
        ' because nothing else keeps the handle.
        Dim strLanguage As String = OurKey.GetValue("Language", "").ToString()
        OurKey.Close()

        Return strLanguage
    End Function

    ''' <summary>
    ''' Stores the chosen language code under HKEY_CURRENT_USER in the same value GetActiveLanguage
    ''' and InitializeCulture read. Nothing changes on the running thread until InitializeCulture is
    ''' called again.
    ''' </summary>
    Public Sub SetActiveLanguage(ByVal sRegKeyCurrentLanguage As String, ByVal NewVal As String)
        Dim UserRoot As RegistryKey = Microsoft.Win32.Registry.CurrentUser
        Dim OurKey As RegistryKey
        Try
            ' CreateSubKey opens the key for writing, creating it and any missing parents. If that
            ' fails, the method returns silently and the old setting stays in place.
            OurKey = UserRoot.CreateSubKey(sRegKeyCurrentLanguage)
        Catch
            Exit Sub
        End Try
        ' The value is written as a string. An empty NewVal makes InitializeCultureInternal fall
        ' back to the thread's existing culture.
        OurKey.SetValue("Language", NewVal)
        OurKey.Close()
    End Sub

    ''' <summary>
    ''' Service variant: checks the machine-wide ServiceLanguage setting before the user's Language
    ''' value.
    ''' </summary>
    Public Sub InitializeCultureForService(ByVal sRegKeyCurrentLanguage As String)
        InitializeCultureInternal(sRegKeyCurrentLanguage, True)
    End Sub

    ''' <summary>
    ''' Interactive variant: only the user's Language value is consulted.
    ''' </summary>
    Public Sub InitializeCulture(ByVal sRegKeyCurrentLanguage As String)
        InitializeCultureInternal(sRegKeyCurrentLanguage, False)
    End Sub

    ''' <summary>
    ''' Resolves a language name in priority order: the service setting under
    ''' HKEY_LOCAL_MACHINE\&lt;key&gt;\Server (only when bIsService is True), then the user's
    ''' Language value. It then applies that name to the current thread, or leaves the thread
    ''' untouched when both are empty. In every case it records the thread's previous culture names
    ''' for UninitializeCulture and sets the "Galtarix Components Language" environment variable.
    ''' </summary>
    Private Sub InitializeCultureInternal(ByVal sRegKeyCurrentLanguage As String, ByVal bIsService As Boolean)

        Dim LangName As String = ""
        ' Despite its name, UserRoot is the HKEY_LOCAL_MACHINE hive. It is used only for the
        ' service setting.
        Dim UserRoot As RegistryKey = Microsoft.Win32.Registry.LocalMachine
        Dim CurrentUserRoot As RegistryKey = Microsoft.Win32.Registry.CurrentUser
        Dim OurKey As RegistryKey
        If bIsService Then
            Try
                ' The service setting lives in a "Server" subkey beneath the given key. A missing
                ' key, a missing value or an exception all leave LangName empty, so the user
                ' setting is tried next.
                OurKey = UserRoot.OpenSubKey(sRegKeyCurrentLanguage & "\Server")
                If OurKey Is Nothing Then
                    LangName = ""
                Else
                    LangName = OurKey.GetValue("ServiceLanguage", "").ToString()
                    OurKey.Close()
                End If
            Catch
                LangName = ""
            End Try
        End If
        ' This runs for interactive callers and for services without a machine-wide setting. It
        ' reads the same value GetActiveLanguage reads.
        If LangName = "" Then
            Try
                OurKey = CurrentUserRoot.OpenSubKey(sRegKeyCurrentLanguage)
                If OurKey Is Nothing Then
                    LangName = ""
                Else
                    LangName = OurKey.GetValue("Language", "").ToString()
                    OurKey.Close()
                End If
            Catch
                LangName = ""
            End Try
        End If
        ' With no language found, the thread cultures stay as they are. The old names are still
        ' captured here, so a later UninitializeCulture simply re-applies the same cultures
        ' instead of failing on Nothing.
        If LangName = "" Then
            m_oldCulture = Thread.CurrentThread.CurrentCulture.Name
            m_oldUICulture = Thread.CurrentThread.CurrentUICulture.Name
            ' The variable is set even on this path, to the current UI culture name. Anything
            ' reading it always sees some culture name after initialization.
            SetEnvironmentVariable("Galtarix Components Language", m_oldUICulture)
            Exit Sub
        End If
        ' Save old culture names
        m_oldCulture = Thread.CurrentThread.CurrentCulture.Name
        ' The previous names are captured before the cultures are replaced, so UninitializeCulture
        ' can return to them.
        m_oldUICulture = Thread.CurrentThread.CurrentUICulture.Name
        ' Set stored culture (stored in the registry)
        Thread.CurrentThread.CurrentCulture = CultureInfo.CreateSpecificCulture(LangName)
        ' The UI culture may be neutral, which is enough for resource lookup. This is the culture
        ' the My.Resources strings used by the Localize methods resolve against.
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(LangName)

        ' Publishes the chosen name in this process's environment. Child processes started
        ' afterwards inherit it.
        SetEnvironmentVariable("Galtarix Components Language", LangName)
    End Sub

    ''' <summary>
    ''' Restores the culture names saved by the last InitializeCulture or
    ''' InitializeCultureForService call. It affects only the calling thread. The saved fields must
    ''' have been set first, because CreateSpecificCulture and the CultureInfo constructor do not
    ''' accept Nothing.
    ''' </summary>
    Public Sub UninitializeCulture()
        ' Set old culture names
        Thread.CurrentThread.CurrentCulture = CultureInfo.CreateSpecificCulture(m_oldCulture)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(m_oldUICulture)
    End Sub


#End Region

#Region " ComponentDefaultLocalization "
    ''' <summary>
    ''' Overrides the built-in strings of the Infragistics toolbar customize dialogs, menus and
    ''' related messages. Each call pairs a library resource key with the matching project resource.
    ''' The project resources resolve against the current UI culture, so this should run after
    ''' InitializeCulture to pick up the chosen language.
    ''' </summary>
    Public Sub LocalizeToolbarCustomize()

        ' The customizer comes from the toolbar library's static Resources class, so the overrides
        ' apply to every toolbar component in the process, not to one instance.
        Dim resource As ResourceCustomizer = Infragistics.Win.UltraWinToolbars.Resources.Customizer

        ' Each SetCustomizedString call replaces a single named string. Keys are the library's
        ' names, and values use the project's INF_-prefixed resource names.
        resource.SetCustomizedString("CustomizeDialog_AlwaysShowFullMenus", My.Resources.modCulture_lng.INF_CustomizeDialog_AlwaysShowFullMenus)

        resource.SetCustomizedString("CustomizeDialog_CategoriesMidAmp", My.Resources.modCulture_lng.INF_CustomizeDialog_CategoriesMidAmp)

        resource.SetCustomizedString("CustomizeDialog_Category", My.Resources.modCulture_lng.INF_CustomizeDialog_Category)

        resource.SetCustomizedString("CustomizeDialog_CloseNoAmp", My.Resources.modCulture_lng.INF_CustomizeDialog_CloseNoAmp)

        resource.SetCustomizedString("CustomizeDialog_Commands", My.Resources.modCulture_lng.INF_CustomizeDialog_Commands)

        resource.SetCustomizedString("CustomizeDialog_CommandsEndAmp", My.Resources.modCulture_lng.INF_CustomizeDialog_CommandsEndAmp)

        resource.SetCustomizedString("CustomizeDialog_CustomizeMain", My.Resources.modCulture_lng.INF_CustomizeDialog_CustomizeMain)

        resource.SetCustomizedString("CustomizeDialog_Delete", My.Resources.modCulture_lng.INF_CustomizeDialog_Delete)

        resource.SetCustomizedString("CustomizeDialog_Description", My.Resources.modCulture_lng.INF_CustomizeDialog_Description)

        resource.SetCustomizedString("CustomizeDialog_FloatingToolbarFadeDelay", My.Resources.modCulture_lng.INF_CustomizeDialog_FloatingToolbarFadeDelay)

        resource.SetCustomizedString("CustomizeDialog_KeyboardBeginAmp", My.Resources.modCulture_lng.INF_CustomizeDialog_KeyboardBeginAmp)

        resource.SetCustomizedString("CustomizeDialog_LargeIconsOnMenus", My.Resources.modCulture_lng.INF_CustomizeDialog_LargeIconsOnMenus)

        resource.SetCustomizedString("CustomizeDialog_LargeIconsOnToolbars", My.Resources.modCulture_lng.INF_CustomizeDialog_LargeIconsOnToolbars)

        resource.SetCustomizedString("CustomizeDialog_LargeImage", My.Resources.modCulture_lng.INF_CustomizeDialog_LargeImage)

        resource.SetCustomizedString("CustomizeDialog_MenuAnimations", My.Resources.modCulture_lng.INF_CustomizeDialog_MenuAnimations)

        resource.SetCustomizedString("CustomizeDialog_Milliseconds", My.Resources.modCulture_lng.INF_CustomizeDialog_Milliseconds)

        resource.SetCustomizedString("CustomizeDialog_ModifySelection", My.Resources.modCulture_lng.INF_CustomizeDialog_ModifySelection)

        resource.SetCustomizedString("CustomizeDialog_New", My.Resources.modCulture_lng.INF_CustomizeDialog_New)

        resource.SetCustomizedString("CustomizeDialog_NewBeginAmp", My.Resources.modCulture_lng.INF_CustomizeDialog_NewBeginAmp)

        resource.SetCustomizedString("CustomizeDialog_Options", My.Resources.modCulture_lng.INF_CustomizeDialog_Options)

        resource.SetCustomizedString("CustomizeDialog_Other", My.Resources.modCulture_lng.INF_CustomizeDialog_Other)

        resource.SetCustomizedString("CustomizeDialog_PersonalizedMenusAndToolbars", My.Resources.modCulture_lng.INF_CustomizeDialog_PersonalizedMenusAndToolbars)

        resource.SetCustomizedString("CustomizeDialog_RearrangeCommands", My.Resources.modCulture_lng.INF_CustomizeDialog_RearrangeCommands)

        resource.SetCustomizedString("CustomizeDialog_Rename", My.Resources.modCulture_lng.INF_CustomizeDialog_Rename)

        resource.SetCustomizedString("CustomizeDialog_RenameAmp", My.Resources.modCulture_lng.INF_CustomizeDialog_RenameAmp)

        resource.SetCustomizedString("CustomizeDialog_ResetAmp", My.Resources.modCulture_lng.INF_CustomizeDialog_ResetAmp)

        resource.SetCustomizedString("CustomizeDialog_ResetMidAmp", My.Resources.modCulture_lng.INF_CustomizeDialog_ResetMidAmp)

        resource.SetCustomizedString("CustomizeDialog_ResetMyUsageData", My.Resources.modCulture_lng.INF_CustomizeDialog_ResetMyUsageData)

        resource.SetCustomizedString("CustomizeDialog_ListFontNamesInTheirFont", My.Resources.modCulture_lng.INF_CustomizeDialog_ListFontNamesInTheirFont)

        resource.SetCustomizedString("CustomizeDialog_ShowFullMenusAfterAShortDelay", My.Resources.modCulture_lng.INF_CustomizeDialog_ShowFullMenusAfterAShortDelay)

        resource.SetCustomizedString("CustomizeDialog_ShowScreenTipsOnToolbars", My.Resources.modCulture_lng.INF_CustomizeDialog_ShowScreenTipsOnToolbars)

        resource.SetCustomizedString("CustomizeDialog_ShowShortcutKeysInScreenTips", My.Resources.modCulture_lng.INF_CustomizeDialog_ShowShortcutKeysInScreenTips)

        resource.SetCustomizedString("CustomizeDialog_Toolbars", My.Resources.modCulture_lng.INF_CustomizeDialog_Toolbars)

        resource.SetCustomizedString("CustomizeDialog_ToolbarsList", My.Resources.modCulture_lng.INF_CustomizeDialog_ToolbarsList)

        ' Other
        resource.SetCustomizedString("LockToolbars", My.Resources.modCulture_lng.INF_LockToolbars)

        ' This group covers the toolbar context menu and the new-toolbar dialog. Like the rest,
        ' the order of calls only matters when the same key is set twice.
        resource.SetCustomizedString("Customize", My.Resources.modCulture_lng.INF_Customize)

        resource.SetCustomizedString("CustomizeMenuAnimationFade", My.Resources.modCulture_lng.INF_CustomizeMenuAnimationFade)

        resource.SetCustomizedString("CustomizeMenuAnimationNone", My.Resources.modCulture_lng.INF_CustomizeMenuAnimationNone)

        resource.SetCustomizedString("CustomizeMenuAnimationRandom", My.Resources.modCulture_lng.INF_CustomizeMenuAnimationRandom)

        resource.SetCustomizedString("CustomizeMenuAnimationSlide", My.Resources.modCulture_lng.INF_CustomizeMenuAnimationSlide)

        resource.SetCustomizedString("CustomizeMenuAnimationUnfold", My.Resources.modCulture_lng.INF_CustomizeMenuAnimationUnfold)

        resource.SetCustomizedString("CustomizeNewToolbarTitle", My.Resources.modCulture_lng.INF_CustomizeNewToolbarTitle)

        resource.SetCustomizedString("NewToolbarButtonCaption", My.Resources.modCulture_lng.INF_NewToolbarButtonCaption)

        resource.SetCustomizedString("CustomDlgNewToolBarCancel", My.Resources.modCulture_lng.INF_CustomDlgNewToolBarCancel)

        resource.SetCustomizedString("CustomDlgNewToolBarLocation", My.Resources.modCulture_lng.INF_CustomDlgNewToolBarLocation)

        resource.SetCustomizedString("CustomDlgNewToolBarTBName", My.Resources.modCulture_lng.INF_CustomDlgNewToolBarTBName)

        resource.SetCustomizedString("CustomDlgNewToolBarTBOK", My.Resources.modCulture_lng.INF_CustomDlgNewToolBarTBOK)

        ' Customize location.
        resource.SetCustomizedString("CustomizeLocationDockedBottom", My.Resources.modCulture_lng.INF_CustomizeLocationDockedBottom)

        ' Location captions are set one per dock position, plus one for floating.
        resource.SetCustomizedString("CustomizeLocationDockedLeft", My.Resources.modCulture_lng.INF_CustomizeLocationDockedLeft)

        resource.SetCustomizedString("CustomizeLocationDockedRight", My.Resources.modCulture_lng.INF_CustomizeLocationDockedRight)

        resource.SetCustomizedString("CustomizeLocationDockedTop", My.Resources.modCulture_lng.INF_CustomizeLocationDockedTop)

        resource.SetCustomizedString("CustomizeLocationFloating", My.Resources.modCulture_lng.INF_CustomizeLocationFloating)

        'Controls on the Rearrange Commands dialog
        resource.SetCustomizedString("CustomizeDlgRearrangeCommands_Add", My.Resources.modCulture_lng.INF_CustomizeDlgRearrangeCommands_Add)

        ' The Rearrange Commands dialog strings follow the same key-to-INF_-resource pattern.
        resource.SetCustomizedString("CustomizeDlgRearrangeCommands_Choose", My.Resources.modCulture_lng.INF_CustomizeDlgRearrangeCommands_Choose)

        resource.SetCustomizedString("CustomizeDlgRearrangeCommands_Close", My.Resources.modCulture_lng.INF_CustomizeDlgRearrangeCommands_Close)

        resource.SetCustomizedString("CustomizeDlgRearrangeCommands_Commands", My.Resources.modCulture_lng.INF_CustomizeDlgRearrangeCommands_Commands)

        resource.SetCustomizedString("CustomizeDlgRearrangeCommands_Delete", My.Resources.modCulture_lng.INF_CustomizeDlgRearrangeCommands_Delete)

        resource.SetCustomizedString("CustomizeDlgRearrangeCommands_MenuBar", My.Resources.modCulture_lng.INF_CustomizeDlgRearrangeCommands_MenuBar)

        resource.SetCustomizedString("CustomizeDlgRearrangeCommands_ModifySelection", My.Resources.modCulture_lng.INF_CustomizeDlgRearrangeCommands_ModifySelection)

        resource.SetCustomizedString("CustomizeDlgRearrangeCommands_MoveDown", My.Resources.modCulture_lng.INF_CustomizeDlgRearrangeCommands_MoveDown)

        resource.SetCustomizedString("CustomizeDlgRearrangeCommands_MoveUp", My.Resources.modCulture_lng.INF_CustomizeDlgRearrangeCommands_MoveUp)

        resource.SetCustomizedString("CustomizeDlgRearrangeCommands_Reset", My.Resources.modCulture_lng.INF_CustomizeDlgRearrangeCommands_Reset)

        resource.SetCustomizedString("CustomizeDlgRearrangeCommands_ResetMenuMessage", My.Resources.modCulture_lng.INF_CustomizeDlgRearrangeCommands_ResetMenuMessage)

        resource.SetCustomizedString("CustomizeDlgRearrangeCommands_ResetMenuTitle", My.Resources.modCulture_lng.INF_CustomizeDlgRearrangeCommands_ResetMenuTitle)

        resource.SetCustomizedString("CustomizeDlgRearrangeCommands_ResetToolbarMessage", My.Resources.modCulture_lng.INF_CustomizeDlgRearrangeCommands_ResetToolbarMessage)

        resource.SetCustomizedString("CustomizeDlgRearrangeCommands_ResetToolbarTitle", My.Resources.modCulture_lng.INF_CustomizeDlgRearrangeCommands_ResetToolbarTitle)

        resource.SetCustomizedString("CustomizeDlgRearrangeCommands_Title", My.Resources.modCulture_lng.INF_CustomizeDlgRearrangeCommands_Title)

        resource.SetCustomizedString("CustomizeDlgRearrangeCommands_Toolbar", My.Resources.modCulture_lng.INF_CustomizeDlgRearrangeCommands_Toolbar)

        ''
        ''  Categories
        ''
        'All Commands
        resource.SetCustomizedString("CustomizeCategoryAllCommands", My.Resources.modCulture_lng.INF_CustomizeCategoryAllCommands)

        '   Unassigned
        resource.SetCustomizedString("CustomizeCategoryUnassigned", My.Resources.modCulture_lng.INF_CustomizeCategoryUnassigned)

        ''
        ''  Miscellaneous Strings
        ''
        'Confirmation dialogs
        resource.SetCustomizedString("CustomizeConfirmResetUsageData", My.Resources.modCulture_lng.INF_CustomizeConfirmResetUsageData)

        ' Confirmation prompts come in pairs: a message key and a matching Title key, each set
        ' separately.
        resource.SetCustomizedString("CustomizeConfirmResetUsageDataTitle", My.Resources.modCulture_lng.INF_CustomizeConfirmResetUsageDataTitle)

        resource.SetCustomizedString("CustomizeConfirmShortcutRemoval", My.Resources.modCulture_lng.INF_CustomizeConfirmShortcutRemoval)

        resource.SetCustomizedString("CustomizeConfirmShortcutRemovalTitle", My.Resources.modCulture_lng.INF_CustomizeConfirmShortcutRemovalTitle)

        resource.SetCustomizedString("CustomizeConfirmToolbarDelete", My.Resources.modCulture_lng.INF_CustomizeConfirmToolbarDelete)

        resource.SetCustomizedString("CustomizeConfirmToolbarDeleteTitle", My.Resources.modCulture_lng.INF_CustomizeConfirmToolbarDeleteTitle)

        resource.SetCustomizedString("CustomizeConfirmToolbarReset", My.Resources.modCulture_lng.INF_CustomizeConfirmToolbarReset)

        resource.SetCustomizedString("CustomizeConfirmToolbarResetTitle", My.Resources.modCulture_lng.INF_CustomizeConfirmToolbarResetTitle)

        ''
        ''  Customize->Add Command dialog
        ''
        'Controls on the dialog
        resource.SetCustomizedString("CustomizeDlgAddCommand_Cancel", My.Resources.modCulture_lng.INF_CustomizeDlgAddCommand_Cancel)

        ' The Add Command dialog strings are set here.
        resource.SetCustomizedString("CustomizeDlgAddCommand_Categories", My.Resources.modCulture_lng.INF_CustomizeDlgAddCommand_Categories)

        resource.SetCustomizedString("CustomizeDlgAddCommand_Choose", My.Resources.modCulture_lng.INF_CustomizeDlgAddCommand_Choose)

        resource.SetCustomizedString("CustomizeDlgAddCommand_Commands", My.Resources.modCulture_lng.INF_CustomizeDlgAddCommand_Commands)

        resource.SetCustomizedString("CustomizeDlgAddCommand_OK", My.Resources.modCulture_lng.INF_CustomizeDlgAddCommand_OK)

        resource.SetCustomizedString("CustomizeDlgAddCommand_Title", My.Resources.modCulture_lng.INF_CustomizeDlgAddCommand_Title)

        resource.SetCustomizedString("CustomizeDlgBeginGrp", My.Resources.modCulture_lng.INF_CustomizeDlgBeginGrp)

        ''
        ''  Customize->Toolbar->Button Appearance cascade
        ''

        ' Copy Button Image
        resource.SetCustomizedString("CustomizeDlgCopyButtonImage", My.Resources.modCulture_lng.INF_CustomizeDlgCopyButtonImage)

        ' Default Style
        resource.SetCustomizedString("CustomizeDlgDefStyle", My.Resources.modCulture_lng.INF_CustomizeDlgDefStyle)

        ' Delete Button Image
        resource.SetCustomizedString("CustomizeDlgDelete", My.Resources.modCulture_lng.INF_CustomizeDlgDelete)

        ' Edit Button Image
        resource.SetCustomizedString("CustomizeDlgEditButtonImage", My.Resources.modCulture_lng.INF_CustomizeDlgEditButtonImage)

        ' Paste Button Image
        resource.SetCustomizedString("CustomizeDlgPasteButtonImage", My.Resources.modCulture_lng.INF_CustomizeDlgPasteButtonImage)

        ' Recently Used Style
        resource.SetCustomizedString("CustomizeDlgRecentlyUsed", My.Resources.modCulture_lng.INF_CustomizeDlgRecentlyUsed)

        ' Reset Button Image
        resource.SetCustomizedString("CustomizeDlgReset", My.Resources.modCulture_lng.INF_CustomizeDlgReset)

        'Reset Button Image...(right-click menu)
        resource.SetCustomizedString("CustomizeDlgResetButtonImage", My.Resources.modCulture_lng.INF_CustomizeDlgResetButtonImage)

        ' Command appears on the toolbar
        resource.SetCustomizedString("CustomizeDlgTextOnAlways", My.Resources.modCulture_lng.INF_CustomizeDlgTextOnAlways)

        ' Command only appears in menus
        resource.SetCustomizedString("CustomizeDlgTextOnlyInMenus", My.Resources.modCulture_lng.INF_CustomizeDlgTextOnlyInMenus)

        'Image and Text
        resource.SetCustomizedString("CustomizeDlgImageAndText", My.Resources.modCulture_lng.INF_CustomizeDlgImageAndText)

        'Customize Keyboard
        resource.SetCustomizedString("CustomizeDlgKbdAssign", My.Resources.modCulture_lng.INF_CustomizeDlgKbdAssign)

        ' The Customize Keyboard dialog captions follow.
        resource.SetCustomizedString("CustomizeDlgKbdCat", My.Resources.modCulture_lng.INF_CustomizeDlgKbdCat)

        resource.SetCustomizedString("CustomizeDlgKbdCmd", My.Resources.modCulture_lng.INF_CustomizeDlgKbdCmd)

        resource.SetCustomizedString("CustomizeDlgKbdDesc", My.Resources.modCulture_lng.INF_CustomizeDlgKbdDesc)

        resource.SetCustomizedString("CustomizeDlgKbdRemove", My.Resources.modCulture_lng.INF_CustomizeDlgKbdRemove)

        resource.SetCustomizedString("CustomizeDlgKbdResetAll", My.Resources.modCulture_lng.INF_CustomizeDlgKbdResetAll)

        resource.SetCustomizedString("CustomizeDlgKbdSpecCmd", My.Resources.modCulture_lng.INF_CustomizeDlgKbdSpecCmd)

        resource.SetCustomizedString("CustomizeDlgKbdSpecShrtcut", My.Resources.modCulture_lng.INF_CustomizeDlgKbdSpecShrtcut)

        resource.SetCustomizedString("CustomizeDlgKbdTitle", My.Resources.modCulture_lng.INF_CustomizeDlgKbdTitle)

        'New toolbar
        resource.SetCustomizedString("NewToolbarButtonCaption", My.Resources.modCulture_lng.INF_NewToolbarButtonCaption)

        ' This key and NewToolbarButtonCaption were already set earlier in this method from the
        ' same resources. Because a later call overwrites an earlier one, these calls are the ones
        ' that take final effect.
        resource.SetCustomizedString("CustomDlgNewToolBarTBName", My.Resources.modCulture_lng.INF_CustomDlgNewToolBarTBName)

        '  Rename
        resource.SetCustomizedString("CustomizeDlgName", My.Resources.modCulture_lng.INF_CustomizeDlgName)

        'KeyBoard
        resource.SetCustomizedString("CustomizeKeyboardShortcutAssignedLiteral", My.Resources.modCulture_lng.INF_CustomizeKeyboardShortcutAssignedLiteral)

        ' The assigned and unassigned literals are separate keys, so both need translations.
        resource.SetCustomizedString("CustomizeKeyboardShortcutUnassignedLiteral", My.Resources.modCulture_lng.INF_CustomizeKeyboardShortcutUnassignedLiteral)

        resource.SetCustomizedString("CustomizeKeyboardTitle", My.Resources.modCulture_lng.INF_CustomizeKeyboardTitle)

        ' None
        resource.SetCustomizedString("CustomizeShortcutNoneLiteral", My.Resources.modCulture_lng.INF_CustomizeShortcutNoneLiteral)

        ' Add/Remove buttons
        resource.SetCustomizedString("AddRemoveButtons", My.Resources.modCulture_lng.INF_AddRemoveButtons)

        ' Reset toolbar
        resource.SetCustomizedString("ResetToolbar", My.Resources.modCulture_lng.INF_ResetToolbar)

        ' Quick customize tooltip (toolbar).
        resource.SetCustomizedString("QuickCustomizeToolTipXP", My.Resources.modCulture_lng.INF_QuickCustomizeToolTipXP)


    End Sub

    Public Sub LocalizeDockingManager()
    End Sub


    ''' <summary>
    ''' Does for the Infragistics explorer bar what LocalizeToolbarCustomize does for toolbars. It
    ''' covers context menus, designer verbs, designer and load/save dialogs, navigation-pane
    ''' options and error messages. It has the same dependency on the current UI culture at call
    ''' time.
    ''' </summary>
    Public Sub LocalizeUltraWinExplorerBar()

        ' This is the explorer-bar library's own static customizer, separate from the toolbar one,
        ' so the two Localize methods affect different components and can be called in either
        ' order.
        Dim resource As ResourceCustomizer = Infragistics.Win.UltraWinExplorerBar.Resources.Customizer

        ' In this method the project resource names match the library keys exactly, without the
        ' INF_ prefix used for the toolbar strings.
        resource.SetCustomizedString("AccessibleName_ListBarScrollButton_ScrollDown", My.Resources.modCulture_lng.AccessibleName_ListBarScrollButton_ScrollDown)

        resource.SetCustomizedString("AccessibleName_ListBarScrollButton_ScrollUp", My.Resources.modCulture_lng.AccessibleName_ListBarScrollButton_ScrollUp)

        resource.SetCustomizedString("ConfirmGroupRemove", My.Resources.modCulture_lng.ConfirmGroupRemove)

        resource.SetCustomizedString("ConfirmGroupRemoveTitle", My.Resources.modCulture_lng.ConfirmGroupRemoveTitle)

        resource.SetCustomizedString("ConfirmItemRemove", My.Resources.modCulture_lng.ConfirmItemRemove)

        resource.SetCustomizedString("ConfirmItemRemoveTitle", My.Resources.modCulture_lng.ConfirmItemRemoveTitle)

        resource.SetCustomizedString("ContextMenu_AddGroup", My.Resources.modCulture_lng.ContextMenu_AddGroup)

        resource.SetCustomizedString("ContextMenu_AddItem", My.Resources.modCulture_lng.ContextMenu_AddItem)

        resource.SetCustomizedString("ContextMenu_LargeImages", My.Resources.modCulture_lng.ContextMenu_LargeImages)

        resource.SetCustomizedString("ContextMenu_LargeImagesWithText", My.Resources.modCulture_lng.ContextMenu_LargeImagesWithText)

        resource.SetCustomizedString("ContextMenu_LargeImagesWithTextBelow", My.Resources.modCulture_lng.ContextMenu_LargeImagesWithTextBelow)

        resource.SetCustomizedString("ContextMenu_RemoveGroup", My.Resources.modCulture_lng.ContextMenu_RemoveGroup)

        resource.SetCustomizedString("ContextMenu_RemoveItem", My.Resources.modCulture_lng.ContextMenu_RemoveItem)

        resource.SetCustomizedString("ContextMenu_RenameGroup", My.Resources.modCulture_lng.ContextMenu_RenameGroup)

        resource.SetCustomizedString("ContextMenu_RenameItem", My.Resources.modCulture_lng.ContextMenu_RenameItem)

        resource.SetCustomizedString("ContextMenu_SmallImages", My.Resources.modCulture_lng.ContextMenu_SmallImages)

        resource.SetCustomizedString("ContextMenu_SmallImagesWithText", My.Resources.modCulture_lng.ContextMenu_SmallImagesWithText)

        resource.SetCustomizedString("CustomVerb_AddGroup", My.Resources.modCulture_lng.CustomVerb_AddGroup)

        resource.SetCustomizedString("CustomVerb_AddItem", My.Resources.modCulture_lng.CustomVerb_AddItem)

        resource.SetCustomizedString("CustomVerb_DisplayDesignerDialog", My.Resources.modCulture_lng.CustomVerb_DisplayDesignerDialog)

        resource.SetCustomizedString("CustomVerb_LoadLayout", My.Resources.modCulture_lng.CustomVerb_LoadLayout)

        resource.SetCustomizedString("CustomVerb_RemoveGroup", My.Resources.modCulture_lng.CustomVerb_RemoveGroup)

        resource.SetCustomizedString("CustomVerb_RemoveItem", My.Resources.modCulture_lng.CustomVerb_RemoveItem)

        resource.SetCustomizedString("CustomVerb_SaveLayout", My.Resources.modCulture_lng.CustomVerb_SaveLayout)

        resource.SetCustomizedString("DefaultAction_Collapse", My.Resources.modCulture_lng.DefaultAction_Collapse)

        resource.SetCustomizedString("DefaultAction_Expand", My.Resources.modCulture_lng.DefaultAction_Expand)

        resource.SetCustomizedString("DefaultAction_Press", My.Resources.modCulture_lng.DefaultAction_Press)

        ' These default-name strings are library resources like the rest. Overriding them changes
        ' the library-supplied text, not any names the application assigns itself.
        resource.SetCustomizedString("DefaultGroupName", My.Resources.modCulture_lng.DefaultGroupName)

        resource.SetCustomizedString("DefaultItemName", My.Resources.modCulture_lng.DefaultItemName)

        resource.SetCustomizedString("DesignerDialog_cbo_Margins_AllGroups", My.Resources.modCulture_lng.DesignerDialog_cbo_Margins_AllGroups)

        resource.SetCustomizedString("DesignerDialog_cbo_Margins_Groups", My.Resources.modCulture_lng.DesignerDialog_cbo_Margins_Groups)

        resource.SetCustomizedString("DesignerDialog_cbo_Margins_ItemAreaInner", My.Resources.modCulture_lng.DesignerDialog_cbo_Margins_ItemAreaInner)

        resource.SetCustomizedString("DesignerDialog_cbo_Margins_ItemAreaOuter", My.Resources.modCulture_lng.DesignerDialog_cbo_Margins_ItemAreaOuter)

        resource.SetCustomizedString("DesignerDialog_ch_SupportThemes", My.Resources.modCulture_lng.DesignerDialog_ch_SupportThemes)

        resource.SetCustomizedString("DesignerDialog_cmd_AddGroup", My.Resources.modCulture_lng.DesignerDialog_cmd_AddGroup)

        resource.SetCustomizedString("DesignerDialog_cmd_AddItem", My.Resources.modCulture_lng.DesignerDialog_cmd_AddItem)

        resource.SetCustomizedString("DesignerDialog_cmd_Close", My.Resources.modCulture_lng.DesignerDialog_cmd_Close)

        resource.SetCustomizedString("DesignerDialog_cmd_LoadLayout", My.Resources.modCulture_lng.DesignerDialog_cmd_LoadLayout)

        resource.SetCustomizedString("DesignerDialog_cmd_RemoveGroup", My.Resources.modCulture_lng.DesignerDialog_cmd_RemoveGroup)

        resource.SetCustomizedString("DesignerDialog_cmd_RemoveItem", My.Resources.modCulture_lng.DesignerDialog_cmd_RemoveItem)

        resource.SetCustomizedString("DesignerDialog_cmd_ResetMargins", My.Resources.modCulture_lng.DesignerDialog_cmd_ResetMargins)

        resource.SetCustomizedString("DesignerDialog_cmd_SaveLayout", My.Resources.modCulture_lng.DesignerDialog_cmd_SaveLayout)

        resource.SetCustomizedString("DesignerDialog_cmd_StartImport", My.Resources.modCulture_lng.DesignerDialog_cmd_StartImport)

        resource.SetCustomizedString("DesignerDialog_grp_ColumnSpanning", My.Resources.modCulture_lng.DesignerDialog_grp_ColumnSpanning)

        resource.SetCustomizedString("DesignerDialog_grp_ExplorerBarLayout", My.Resources.modCulture_lng.DesignerDialog_grp_ExplorerBarLayout)

        resource.SetCustomizedString("DesignerDialog_grp_GroupStyle", My.Resources.modCulture_lng.DesignerDialog_grp_GroupStyle)

        resource.SetCustomizedString("DesignerDialog_grp_LoadLayout", My.Resources.modCulture_lng.DesignerDialog_grp_LoadLayout)

        resource.SetCustomizedString("DesignerDialog_grp_Margins", My.Resources.modCulture_lng.DesignerDialog_grp_Margins)

        resource.SetCustomizedString("DesignerDialog_grp_SaveLayout", My.Resources.modCulture_lng.DesignerDialog_grp_SaveLayout)

        resource.SetCustomizedString("DesignerDialog_lbl_AcceptsFocus", My.Resources.modCulture_lng.DesignerDialog_lbl_AcceptsFocus)

        resource.SetCustomizedString("DesignerDialog_lbl_BottomMargin", My.Resources.modCulture_lng.DesignerDialog_lbl_BottomMargin)

        resource.SetCustomizedString("DesignerDialog_lbl_ColumnCount", My.Resources.modCulture_lng.DesignerDialog_lbl_ColumnCount)

        resource.SetCustomizedString("DesignerDialog_lbl_ControlStyle", My.Resources.modCulture_lng.DesignerDialog_lbl_ControlStyle)

        resource.SetCustomizedString("DesignerDialog_lbl_GroupLayout", My.Resources.modCulture_lng.DesignerDialog_lbl_GroupLayout)

        resource.SetCustomizedString("DesignerDialog_lbl_GroupStyle1", My.Resources.modCulture_lng.DesignerDialog_lbl_GroupStyle1)

        resource.SetCustomizedString("DesignerDialog_lbl_GroupStyle2", My.Resources.modCulture_lng.DesignerDialog_lbl_GroupStyle2)

        resource.SetCustomizedString("DesignerDialog_lbl_ImportDesc1", My.Resources.modCulture_lng.DesignerDialog_lbl_ImportDesc1)

        resource.SetCustomizedString("DesignerDialog_lbl_ImportDesc2", My.Resources.modCulture_lng.DesignerDialog_lbl_ImportDesc2)

        resource.SetCustomizedString("DesignerDialog_lbl_ImportStep1", My.Resources.modCulture_lng.DesignerDialog_lbl_ImportStep1)

        resource.SetCustomizedString("DesignerDialog_lbl_ImportStep2", My.Resources.modCulture_lng.DesignerDialog_lbl_ImportStep2)

        resource.SetCustomizedString("DesignerDialog_lbl_ImportStep3", My.Resources.modCulture_lng.DesignerDialog_lbl_ImportStep3)

        resource.SetCustomizedString("DesignerDialog_lbl_LeftMargin", My.Resources.modCulture_lng.DesignerDialog_lbl_LeftMargin)

        resource.SetCustomizedString("DesignerDialog_lbl_LoadLayout", My.Resources.modCulture_lng.DesignerDialog_lbl_LoadLayout)

        resource.SetCustomizedString("DesignerDialog_lbl_MarginGroup", My.Resources.modCulture_lng.DesignerDialog_lbl_MarginGroup)

        resource.SetCustomizedString("DesignerDialog_lbl_RightMargin", My.Resources.modCulture_lng.DesignerDialog_lbl_RightMargin)

        resource.SetCustomizedString("DesignerDialog_lbl_SaveLayout", My.Resources.modCulture_lng.DesignerDialog_lbl_SaveLayout)

        resource.SetCustomizedString("DesignerDialog_lbl_TopMargin", My.Resources.modCulture_lng.DesignerDialog_lbl_TopMargin)

        resource.SetCustomizedString("DesignerDialog_lbl_ViewStyle", My.Resources.modCulture_lng.DesignerDialog_lbl_ViewStyle)

        resource.SetCustomizedString("DesignerDialog_lblColumnSpacing", My.Resources.modCulture_lng.DesignerDialog_lblColumnSpacing)

        resource.SetCustomizedString("DesignerDialog_lblColumnsSpanned", My.Resources.modCulture_lng.DesignerDialog_lblColumnsSpanned)

        resource.SetCustomizedString("DesignerDialog_lblGroupSpacing", My.Resources.modCulture_lng.DesignerDialog_lblGroupSpacing)

        resource.SetCustomizedString("DesignerDialog_op_ClearGroups", My.Resources.modCulture_lng.DesignerDialog_op_ClearGroups)

        resource.SetCustomizedString("DesignerDialog_op_RetainGroups", My.Resources.modCulture_lng.DesignerDialog_op_RetainGroups)

        resource.SetCustomizedString("DesignerDialog_Separator_Text", My.Resources.modCulture_lng.DesignerDialog_Separator_Text)

        resource.SetCustomizedString("DesignerDialog_tab_ControlStyles", My.Resources.modCulture_lng.DesignerDialog_tab_ControlStyles)

        resource.SetCustomizedString("DesignerDialog_tab_GroupsAndItems", My.Resources.modCulture_lng.DesignerDialog_tab_GroupsAndItems)

        resource.SetCustomizedString("DesignerDialog_tab_Import", My.Resources.modCulture_lng.DesignerDialog_tab_LoadSaveLayout)

        resource.SetCustomizedString("DesignerDialog_tab_LoadSaveLayout", My.Resources.modCulture_lng.DesignerDialog_tab_LoadSaveLayout)

        resource.SetCustomizedString("DesignerDialog_tab_MarginsAndSpacing", My.Resources.modCulture_lng.DesignerDialog_tab_MarginsAndSpacing)

        resource.SetCustomizedString("DesignerDialog_Title", My.Resources.modCulture_lng.DesignerDialog_Title)

        resource.SetCustomizedString("DesignerDialog_Tooltip_CantMoveEntry", My.Resources.modCulture_lng.DesignerDialog_Tooltip_CantMoveEntry)

        resource.SetCustomizedString("DesignerDialog_Tooltip_CantMoveGroupDown", My.Resources.modCulture_lng.DesignerDialog_Tooltip_CantMoveGroupDown)

        resource.SetCustomizedString("DesignerDialog_Tooltip_CantMoveGroupUp", My.Resources.modCulture_lng.DesignerDialog_Tooltip_CantMoveGroupUp)

        resource.SetCustomizedString("DesignerDialog_Tooltip_CantMoveItemDown", My.Resources.modCulture_lng.DesignerDialog_Tooltip_CantMoveItemDown)

        resource.SetCustomizedString("DesignerDialog_Tooltip_CantMoveItemUp", My.Resources.modCulture_lng.DesignerDialog_Tooltip_CantMoveItemUp)

        resource.SetCustomizedString("DesignerDialog_Tooltip_MoveGroupDown", My.Resources.modCulture_lng.DesignerDialog_Tooltip_MoveGroupDown)

        resource.SetCustomizedString("DesignerDialog_Tooltip_MoveGroupUp", My.Resources.modCulture_lng.DesignerDialog_Tooltip_MoveGroupUp)

        resource.SetCustomizedString("DesignerDialog_Tooltip_MoveItemDown", My.Resources.modCulture_lng.DesignerDialog_Tooltip_MoveItemDown)

        resource.SetCustomizedString("DesignerDialog_Tooltip_MoveItemUp", My.Resources.modCulture_lng.DesignerDialog_Tooltip_MoveItemUp)

        resource.SetCustomizedString("DesignerDialog_tv_Root", My.Resources.modCulture_lng.DesignerDialog_tv_Root)

        ' Error message and title keys are set individually. A message whose title is not
        ' overridden keeps the library's built-in title.
        resource.SetCustomizedString("ErrorCreatingStream", My.Resources.modCulture_lng.ErrorCreatingStream)

        resource.SetCustomizedString("ErrorCreatingStreamTitle", My.Resources.modCulture_lng.ErrorCreatingStreamTitle)

        resource.SetCustomizedString("ErrorLoadingStream", My.Resources.modCulture_lng.ErrorLoadingStream)

        resource.SetCustomizedString("ErrorLoadingStreamTitle", My.Resources.modCulture_lng.ErrorLoadingStreamTitle)

        resource.SetCustomizedString("ErrorSavingStream", My.Resources.modCulture_lng.ErrorSavingStream)

        resource.SetCustomizedString("GroupContextMenuAddItem", My.Resources.modCulture_lng.GroupContextMenuAddItem)

        resource.SetCustomizedString("Import_CompletedTitle", My.Resources.modCulture_lng.Import_CompletedTitle)

        resource.SetCustomizedString("Import_Error", My.Resources.modCulture_lng.Import_Error)

        resource.SetCustomizedString("Import_Note", My.Resources.modCulture_lng.Import_Note)

        resource.SetCustomizedString("Import_Successful", My.Resources.modCulture_lng.Import_Successful)

        resource.SetCustomizedString("LayoutFileNotFound", My.Resources.modCulture_lng.LayoutFileNotFound)

        resource.SetCustomizedString("LayoutFileNotFoundTitle", My.Resources.modCulture_lng.LayoutFileNotFoundTitle)

        resource.SetCustomizedString("ListbarImportCancelled", My.Resources.modCulture_lng.ListbarImportCancelled)

        resource.SetCustomizedString("ListbarImportCancelledTitle", My.Resources.modCulture_lng.ListbarImportCancelledTitle)

        resource.SetCustomizedString("ListbarImportOrientationError", My.Resources.modCulture_lng.ListbarImportOrientationError)

        resource.SetCustomizedString("ListbarImportOrientationErrorTitle", My.Resources.modCulture_lng.ListbarImportOrientationErrorTitle)

        ' Load/save dialog strings, including the two file-dialog filter texts.
        resource.SetCustomizedString("LoadSaveDialog_cmd_Cancel", My.Resources.modCulture_lng.LoadSaveDialog_cmd_Cancel)

        resource.SetCustomizedString("LoadSaveDialog_cmd_Load", My.Resources.modCulture_lng.LoadSaveDialog_cmd_Load)

        resource.SetCustomizedString("LoadSaveDialog_cmd_Save", My.Resources.modCulture_lng.LoadSaveDialog_cmd_Save)

        resource.SetCustomizedString("LoadSaveDialog_FileDialogFilter_Binary", My.Resources.modCulture_lng.LoadSaveDialog_FileDialogFilter_Binary)

        resource.SetCustomizedString("LoadSaveDialog_FileDialogFilter_Xml", My.Resources.modCulture_lng.LoadSaveDialog_FileDialogFilter_Xml)

        resource.SetCustomizedString("LoadSaveDialog_grp_SelectFormat", My.Resources.modCulture_lng.LoadSaveDialog_grp_SelectFormat)

        resource.SetCustomizedString("LoadSaveDialog_lbl_LayoutFilename", My.Resources.modCulture_lng.LoadSaveDialog_lbl_LayoutFilename)

        resource.SetCustomizedString("LoadSaveDialog_LoadTitle", My.Resources.modCulture_lng.LoadSaveDialog_LoadTitle)

        resource.SetCustomizedString("LoadSaveDialog_op_Binary", My.Resources.modCulture_lng.LoadSaveDialog_op_Binary)

        resource.SetCustomizedString("LoadSaveDialog_op_XML", My.Resources.modCulture_lng.LoadSaveDialog_op_XML)

        resource.SetCustomizedString("LoadSaveDialog_SaveTitle", My.Resources.modCulture_lng.LoadSaveDialog_SaveTitle)

        ' Navigation-pane context menu, options dialog and quick-customize menu strings follow.
        resource.SetCustomizedString("NavigationContextMenu_NavigationPaneOptions", My.Resources.modCulture_lng.NavigationContextMenu_NavigationPaneOptions)

        resource.SetCustomizedString("NavigationContextMenu_OpenInNewWindow", My.Resources.modCulture_lng.NavigationContextMenu_OpenInNewWindow)

        resource.SetCustomizedString("NavigationPaneOptionsDialog_CancelButton", My.Resources.modCulture_lng.NavigationPaneOptionsDialog_CancelButton)

        resource.SetCustomizedString("NavigationPaneOptionsDialog_Caption", My.Resources.modCulture_lng.NavigationPaneOptionsDialog_Caption)

        resource.SetCustomizedString("NavigationPaneOptionsDialog_Label", My.Resources.modCulture_lng.NavigationPaneOptionsDialog_Label)

        resource.SetCustomizedString("NavigationPaneOptionsDialog_MoveDownButton", My.Resources.modCulture_lng.NavigationPaneOptionsDialog_MoveDownButton)

        resource.SetCustomizedString("NavigationPaneOptionsDialog_MoveUpButton", My.Resources.modCulture_lng.NavigationPaneOptionsDialog_MoveUpButton)

        resource.SetCustomizedString("NavigationPaneOptionsDialog_OKButton", My.Resources.modCulture_lng.NavigationPaneOptionsDialog_OKButton)

        resource.SetCustomizedString("NavigationPaneOptionsDialog_ResetButton", My.Resources.modCulture_lng.NavigationPaneOptionsDialog_ResetButton)

        resource.SetCustomizedString("NavigationQuickCustomizeButton_Tooltip", My.Resources.modCulture_lng.NavigationQuickCustomizeButton_Tooltip)

        resource.SetCustomizedString("NavigationQuickCustomizeMenu_AddOrRemoveButtons", My.Resources.modCulture_lng.NavigationQuickCustomizeMenu_AddOrRemoveButtons)

        resource.SetCustomizedString("NavigationQuickCustomizeMenu_NavigationPaneOptions", My.Resources.modCulture_lng.NavigationQuickCustomizeMenu_NavigationPaneOptions)

        resource.SetCustomizedString("NavigationQuickCustomizeMenu_ShowFewerButtons", My.Resources.modCulture_lng.NavigationQuickCustomizeMenu_ShowFewerButtons)

        resource.SetCustomizedString("NavigationQuickCustomizeMenu_ShowMoreButtons", My.Resources.modCulture_lng.NavigationQuickCustomizeMenu_ShowMoreButtons)

        ' The action-list strings are design-time texts. They are set here along with the runtime
        ' strings.
        resource.SetCustomizedString("UltraExplorerBarActionList_M_AddGroup_Description", My.Resources.modCulture_lng.UltraExplorerBarActionList_M_AddGroup_Description)

        resource.SetCustomizedString("UltraExplorerBarActionList_M_AddGroup_DisplayName", My.Resources.modCulture_lng.UltraExplorerBarActionList_M_AddGroup_DisplayName)

        resource.SetCustomizedString("UltraExplorerBarActionList_M_AddItem_Description", My.Resources.modCulture_lng.UltraExplorerBarActionList_M_AddItem_Description)

        resource.SetCustomizedString("UltraExplorerBarActionList_M_AddItem_DisplayName", My.Resources.modCulture_lng.UltraExplorerBarActionList_M_AddItem_DisplayName)

        resource.SetCustomizedString("UltraExplorerBarActionList_M_DisplayDesignerDialog_Description", My.Resources.modCulture_lng.UltraExplorerBarActionList_M_DisplayDesignerDialog_Description)

        resource.SetCustomizedString("UltraExplorerBarActionList_M_DisplayDesignerDialog_DisplayName", My.Resources.modCulture_lng.UltraExplorerBarActionList_M_DisplayDesignerDialog_DisplayName)

        resource.SetCustomizedString("UltraExplorerBarActionList_P_GroupSettings_Style_DisplayName", My.Resources.modCulture_lng.UltraExplorerBarActionList_P_GroupSettings_Style_DisplayName)

        resource.SetCustomizedString("UltraExplorerBarActionList_P_ItemSettings_Style_DisplayName", My.Resources.modCulture_lng.UltraExplorerBarActionList_P_ItemSettings_Style_DisplayName)

        ' This is the last override; the method sets nothing after the action-list display names.
        resource.SetCustomizedString("UltraExplorerBarActionList_P_Style_DisplayName", My.Resources.modCulture_lng.UltraExplorerBarActionList_P_Style_DisplayName)


    End Sub

#End Region

#Region "LanguageItem"
    ''' <summary>
    ''' Pairs a language's display text with its language ID for use in the installed-languages
    ''' list. InitLanguageArray creates one instance per registry value, plus the default entry with
    ''' an empty ID.
    ''' </summary>
    Public Class LanguageItem
        Implements IComparable
        ''' <summary>
        ''' Both values are stored as given; the ID may be empty, as it is for the default entry.
        ''' </summary>
        Public Sub New(ByVal DisplayName As String, ByVal LanguageId As String)
            m_DisplayName = DisplayName
            m_LanguageId = LanguageId
        End Sub

        Public ReadOnly Property DisplayName() As String
            Get
                Return m_DisplayName
            End Get
        End Property
        Public ReadOnly Property LanguageId() As String
            Get
                Return m_LanguageId
            End Get
        End Property
        ''' <summary>
        ''' Returning the display name makes list controls bound to the ArrayList show readable
        ''' names. CompareTo relies on this too.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return m_DisplayName
        End Function
        ''' <summary>
        ''' Text shown to the user; it falls back to the raw ID when the registry data was empty.
        ''' </summary>
        Private m_DisplayName As String
        ''' <summary>
        ''' Culture code that SetActiveLanguage can store, or an empty string for the default entry.
        ''' </summary>
        Private m_LanguageId As String

        ''' <summary>
        ''' Orders items by DisplayName using ordinal comparison against obj.ToString(). It
        ''' therefore works against another LanguageItem or a plain string, but a Nothing obj
        ''' throws. Example: "English" vs "Deutsch" compares 'E' (69) with 'D' (68) and returns a
        ''' positive value.
        ''' </summary>
        Public Function CompareTo(ByVal obj As Object) As Integer Implements IComparable.CompareTo
            ' Ordinal comparison is by character code, so any uppercase letter sorts before any
            ' lowercase one. For example, "Zulu" comes before "deutsch", whatever the current
            ' culture.
            Return [String].Compare(DisplayName, obj.ToString(), StringComparison.Ordinal)
        End Function
    End Class
#End Region
End Module
