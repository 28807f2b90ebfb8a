' Keeps the review form's toolbar in line with the user's and the project's menu settings. It
' copies each tool's enabled state onto its "2"/"3" duplicates, assigns shortcuts from the loaded
' key definitions, rebuilds the "custom" popup from project menu settings, and sends pressed
' hotkeys to utmVal_ToolClick. The definitions come from LoadCustomKeyCodes (a local file merged
' with the project file, or the project file alone), with LoadDefaultKeyCodes as the fallback.
' Both load functions replace m_customMenus, which SetCustomShortcutKeys, SetCustomMenus and
' TriggerCustomHotkey then read. SetCustomShortcutKeys rebuilds the custom menu before it binds
' shortcuts, so the new custom buttons receive theirs in the same pass.
Imports Infragistics.Win.UltraWinToolbars
Imports System.Reflection
Imports Infragistics.Win
Imports Galtarix.Shared.CustomShortcut
Imports Galtarix.AC7.AssistedClassification.GUIMapping
Imports System.IO
Imports System.Collections.Generic

Partial Public Class frmDocReview
    Inherits System.Windows.Forms.Form

#Region " Members "

    ''' <summary>
    ''' Holds the key definitions shared by shortcut setup and hotkey dispatch. Each load function
    ''' assigns a new instance first, so a failed or empty load leaves an empty or partly filled
    ''' object rather than the previous definitions.
    ''' </summary>
    Private m_customMenus As Galtarix.Shared.MenuCustomization
#End Region

    ''' <summary>
    ''' Does nothing unless SetCustomMenus has created the "custom" popup. Otherwise it shows the
    ''' popup and lets the review control decide, by tool key, which of its entries are enabled.
    ''' </summary>
    Private Sub UpdateCustomMenu()

        Dim CustomMenu As Infragistics.Win.UltraWinToolbars.PopupMenuTool
        If utmVal.Tools.Exists("custom") Then
            CustomMenu = utmVal.Tools("custom")
            CustomMenu.SharedProps.Visible = True
            For i As Integer = 0 To CustomMenu.Tools.Count - 1
                CustomMenu.Tools(i).SharedProps.Enabled = CtlDocumentReview1.IsCustomMenuEnabled(CustomMenu.Tools(i).Key)
            Next
        End If

    End Sub

    ''' <summary>
    ''' Must run after the primary tools' states are set, since it only copies each primary's
    ''' Enabled onto its duplicates. The expand, collapse and zoom copies are accessed without an
    ''' Exists check, so they must always be present. The "2" copies below are guarded because
    ''' SetCustomShortcutKeys creates them only when an alternative shortcut exists. Their primaries
    ''' are still read unguarded, so any copy needs its primary.
    ''' </summary>
    Private Sub SetDuplicatedToolsStates()
        utmVal.Tools("ExpandAll2").SharedProps.Enabled = utmVal.Tools("ExpandAll").SharedProps.Enabled
        utmVal.Tools("ExpandAll3").SharedProps.Enabled = utmVal.Tools("ExpandAll").SharedProps.Enabled
        utmVal.Tools("CollapseAll2").SharedProps.Enabled = utmVal.Tools("CollapseAll").SharedProps.Enabled
        utmVal.Tools("CollapseAll3").SharedProps.Enabled = utmVal.Tools("CollapseAll").SharedProps.Enabled

        utmVal.Tools("ZoomIn2").SharedProps.Enabled = utmVal.Tools("ZoomIn").SharedProps.Enabled
        utmVal.Tools("ZoomIn3").SharedProps.Enabled = utmVal.Tools("ZoomIn").SharedProps.Enabled
        utmVal.Tools("ZoomOut2").SharedProps.Enabled = utmVal.Tools("ZoomOut").SharedProps.Enabled
        utmVal.Tools("ZoomOut3").SharedProps.Enabled = utmVal.Tools("ZoomOut").SharedProps.Enabled

        If utmVal.Tools.Exists("Reclassify2") Then utmVal.Tools("Reclassify2").SharedProps.Enabled = utmVal.Tools("Reclassify").SharedProps.Enabled
        If utmVal.Tools.Exists("DeletePage2") Then utmVal.Tools("DeletePage2").SharedProps.Enabled = utmVal.Tools("DeletePage").SharedProps.Enabled
        If utmVal.Tools.Exists("Display Color Image...2") Then utmVal.Tools("Display Color Image...2").SharedProps.Enabled = utmVal.Tools("Display Color Image...").SharedProps.Enabled
        If utmVal.Tools.Exists("DeleteDocument2") Then utmVal.Tools("DeleteDocument2").SharedProps.Enabled = utmVal.Tools("DeleteDocument").SharedProps.Enabled
        If utmVal.Tools.Exists("BestFit2") Then utmVal.Tools("BestFit2").SharedProps.Enabled = utmVal.Tools("BestFit").SharedProps.Enabled


        If utmVal.Tools.Exists("FirstDocument2") Then utmVal.Tools("FirstDocument2").SharedProps.Enabled = utmVal.Tools("FirstDocument").SharedProps.Enabled
        If utmVal.Tools.Exists("PreviousDocument2") Then utmVal.Tools("PreviousDocument2").SharedProps.Enabled = utmVal.Tools("PreviousDocument").SharedProps.Enabled
        If utmVal.Tools.Exists("NextDocument2") Then utmVal.Tools("NextDocument2").SharedProps.Enabled = utmVal.Tools("NextDocument").SharedProps.Enabled
        If utmVal.Tools.Exists("LastDocument2") Then utmVal.Tools("LastDocument2").SharedProps.Enabled = utmVal.Tools("LastDocument").SharedProps.Enabled

        If utmVal.Tools.Exists("NextProblem2") Then utmVal.Tools("NextProblem2").SharedProps.Enabled = utmVal.Tools("NextProblem").SharedProps.Enabled
        If utmVal.Tools.Exists("PreviousProblem2") Then utmVal.Tools("PreviousProblem2").SharedProps.Enabled = utmVal.Tools("PreviousProblem").SharedProps.Enabled

        If utmVal.Tools.Exists("Reject2") Then utmVal.Tools("Reject2").SharedProps.Enabled = utmVal.Tools("Reject").SharedProps.Enabled
        If utmVal.Tools.Exists("Unreject2") Then utmVal.Tools("Unreject2").SharedProps.Enabled = utmVal.Tools("Unreject").SharedProps.Enabled
        If utmVal.Tools.Exists("RotateLeft2") Then utmVal.Tools("RotateLeft2").SharedProps.Enabled = utmVal.Tools("RotateLeft").SharedProps.Enabled
        If utmVal.Tools.Exists("RotateRight2") Then utmVal.Tools("RotateRight2").SharedProps.Enabled = utmVal.Tools("RotateRight").SharedProps.Enabled
        If utmVal.Tools.Exists("Confirm2") Then utmVal.Tools("Confirm2").SharedProps.Enabled = utmVal.Tools("Confirm").SharedProps.Enabled
        If utmVal.Tools.Exists("Split2") Then utmVal.Tools("Split2").SharedProps.Enabled = utmVal.Tools("Split").SharedProps.Enabled
        If utmVal.Tools.Exists("MergeDocument2") Then utmVal.Tools("MergeDocument2").SharedProps.Enabled = utmVal.Tools("MergeDocument").SharedProps.Enabled
        If utmVal.Tools.Exists("MergeSelectedDocuments2") Then utmVal.Tools("MergeSelectedDocuments2").SharedProps.Enabled = utmVal.Tools("MergeSelectedDocuments").SharedProps.Enabled
        If utmVal.Tools.Exists("Force valid2") Then utmVal.Tools("Force valid2").SharedProps.Enabled = utmVal.Tools("Force valid").SharedProps.Enabled
        If utmVal.Tools.Exists("Clear force valid2") Then utmVal.Tools("Clear force valid2").SharedProps.Enabled = utmVal.Tools("Clear force valid").SharedProps.Enabled

        If utmVal.Tools.Exists("MoveToBeginDocument2") Then utmVal.Tools("MoveToBeginDocument2").SharedProps.Enabled = utmVal.Tools("MoveToBeginDocument").SharedProps.Enabled
        If utmVal.Tools.Exists("MoveUpDocument2") Then utmVal.Tools("MoveUpDocument2").SharedProps.Enabled = utmVal.Tools("MoveUpDocument").SharedProps.Enabled
        If utmVal.Tools.Exists("MoveDownDocument2") Then utmVal.Tools("MoveDownDocument2").SharedProps.Enabled = utmVal.Tools("MoveDownDocument").SharedProps.Enabled
        If utmVal.Tools.Exists("MoveToEndDocument2") Then utmVal.Tools("MoveToEndDocument2").SharedProps.Enabled = utmVal.Tools("MoveToEndDocument").SharedProps.Enabled
    End Sub

    ''' <summary>
    ''' Binds the keypad and main-keyboard variants of Ctrl+Shift+plus/minus to separate duplicate
    ''' tools. A tool holds one shortcut, so each variant needs its own tool.
    ''' </summary>
    Private Sub SetHardcodedShortcutKeys()
        utmVal.Tools("ExpandAll2").SharedProps.Shortcut = CType(Keys.Control + Keys.Shift + Keys.Add, Shortcut)
        utmVal.Tools("ExpandAll3").SharedProps.Shortcut = CType(Keys.Control + Keys.Shift + Keys.Oemplus, Shortcut)

        utmVal.Tools("CollapseAll2").SharedProps.Shortcut = CType(Keys.Control + Keys.Shift + Keys.Subtract, Shortcut)
        utmVal.Tools("CollapseAll3").SharedProps.Shortcut = CType(Keys.Control + Keys.Shift + Keys.OemMinus, Shortcut)

    End Sub

    Private Sub SetCustomShortcutKeys()
        ' OrElse short-circuits, so defaults load only when custom loading returns False. Since
        ' each loader replaces m_customMenus, a successful custom load is the one kept.
        If Not (LoadCustomKeyCodes() OrElse LoadDefaultKeyCodes()) Then Exit Sub

        ' Rebuilds the custom popup first so that its buttons exist when the loop below looks them
        ' up by key.
        SetCustomMenus()

        Dim i As Integer
        Dim j As Integer
        Dim keyName As String
        Dim keyCode As Shortcut
        Dim keyCode2 As Shortcut
        Dim toolName As String

        For i = 0 To m_customMenus.CustomMenues.Count - 1
            For j = 0 To m_customMenus.CustomMenues(i).SubMenues.Count - 1
                toolName = m_customMenus.CustomMenues(i).SubMenues(j).Key
                keyCode = m_customMenus.CustomMenues(i).SubMenues(j).Shortcut
                ' Definitions whose key has no tool in the manager are skipped silently.
                If utmVal.Tools.Exists(toolName) Then
                    utmVal.Tools(toolName).SharedProps.Shortcut = keyCode

                    ' The alternative shortcut goes to the tool with the same key plus "2". If
                    ' there is no such tool and the alternative isn't None, a hidden button is
                    ' added to carry it. SetDuplicatedToolsStates later mirrors the primary's
                    ' enabled state onto that button.
                    keyCode2 = GetAlternativeKeyCode(keyCode)
                    keyName = toolName + "2"
                    If utmVal.Tools.Exists(keyName) Then
                        utmVal.Tools(keyName).SharedProps.Shortcut = keyCode2
                    Else
                        If Not keyCode2.Equals(Shortcut.None) Then
                            Dim newButton As New ButtonTool(keyName)
                            newButton.SharedProps.Shortcut = keyCode2
                            newButton.SharedProps.Visible = False
                            utmVal.Tools.Add(newButton)
                        End If
                    End If
                End If
            Next
        Next

    End Sub

    ''' <summary>
    ''' Removes any existing custom popup with all its child tools, then rebuilds it. This only
    ''' happens if the last loaded main menu is of the custom review type and the project allows
    ''' custom menus and defines at least one main menu.
    ''' </summary>
    Private Sub SetCustomMenus()
        'custom Menu
        If utmVal.Tools.Exists("custom") Then

            Dim oToolToDelete As PopupMenuTool = utmVal.Tools("custom")
            ' Child tools are removed from the manager's root collection, last first. The loop
            ' ends only if that removal also drops the tool from the popup's own list, since the
            ' condition reads the popup's count.
            While oToolToDelete.Tools.Count > 0
                utmVal.Tools.Remove(utmVal.Tools(oToolToDelete.Tools(oToolToDelete.Tools.Count - 1).Key))
            End While
            oToolToDelete = Nothing
            utmVal.Tools.Remove(utmVal.Tools("custom"))

        End If

        'load custom menus
        Dim oMenues As Galtarix.Shared.MainMenu
        ' Uses the last main menu; in the merged case LoadCustomKeyCodes appends the project's
        ' menu last. Callers load definitions successfully before calling, so Count is at least 1
        ' and the index isn't -1.
        oMenues = m_customMenus.CustomMenues.Item(m_customMenus.CustomMenues.Count - 1)

        If oMenues.Type <> Galtarix.Shared.MainMenu.eToolType.Document_Review_Custom Then Exit Sub

        If m_oProject Is Nothing Then Exit Sub
        If Not m_oProject.DocumentReviewAllowCustomMenu Then Exit Sub
        If m_oProject.DocumentReviewMainMenus.Count = 0 Then Exit Sub

        Dim bOK As Boolean = True
        Try
            If Not oMenues Is Nothing Then
                If Not oMenues.SubMenues Is Nothing Then
                    ' A validation pass: each submenu key is looked up in the project's first main
                    ' menu and the result is discarded. Any exception during these lookups cancels
                    ' the rebuild and shows a message naming the project hotkeys file.
                    For loop1 As Integer = 1 To oMenues.SubMenues.Count
                        Dim oSubMenu As Galtarix.Cascade.Project.CscSubMenu = m_oProject.DocumentReviewMainMenus.ItemByIndex(0).SubMenus.ItemByKey(oMenues.SubMenues(loop1 - 1).Key)
                    Next
                End If
            End If
        Catch ex As Exception
            bOK = False
            MessageBox.Show(String.Format(m_oResMgr.GetString("ErrorLoadingShortCutDefinition"), m_projCustomHotkeysFile) & vbCrLf & "(" & ex.Message & ")", Main.m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

        If bOK AndAlso Not oMenues Is Nothing Then

            Dim buttonCustom As ToolBase = New PopupMenuTool("custom")
            buttonCustom.SharedProps.Caption = oMenues.Key
            buttonCustom.SharedProps.Visible = True

            ' Overwrites the key caption set above with the project's main menu caption.
            buttonCustom.SharedProps.Caption = m_oProject.DocumentReviewMainMenus.ItemByIndex(0).Caption
            utmVal.Tools.Add(buttonCustom)

            If Not oMenues.SubMenues Is Nothing Then
                For loop1 As Integer = 1 To oMenues.SubMenues.Count
                    ' Each button is keyed and first captioned by the submenu key, then
                    ' recaptioned from the project's matching submenu. It is added to the root
                    ' collection and then referenced from the popup by key.
                    Dim oButton As ButtonTool = New ButtonTool(oMenues.SubMenues(loop1 - 1).Key)
                    oButton.SharedProps.Caption = oMenues.SubMenues(loop1 - 1).Key

                    Dim oSubMenu As Galtarix.Cascade.Project.CscSubMenu = m_oProject.DocumentReviewMainMenus.ItemByIndex(0).SubMenus.ItemByKey(oMenues.SubMenues(loop1 - 1).Key)
                    oButton.SharedProps.Caption = oSubMenu.Caption
                    utmVal.Tools.Add(oButton)

                    CType(buttonCustom, PopupMenuTool).Tools.AddTool(oButton.Key)

                Next
            End If

            ' Inserts before the last tool, making the custom menu second to last. For example,
            ' with 5 tools it goes in at index 4 and the former last tool moves to index 5.
            utmVal.Toolbars("Menu").Tools.InsertTool(utmVal.Toolbars("Menu").Tools.Count - 1, buttonCustom.Key)

        End If
    End Sub

    ''' <summary>
    ''' None and the navigation keys return at once and are never dispatched as custom hotkeys. If
    ''' no definitions are loaded yet, it loads them here, and it fires only the first matching
    ''' entry that has an existing, enabled tool.
    ''' </summary>
    Private Sub TriggerCustomHotkey(ByVal pressedCustomHotkey As Keys)
        If pressedCustomHotkey = Keys.None _
        Or pressedCustomHotkey = Keys.Home _
        Or pressedCustomHotkey = Keys.End _
        Or pressedCustomHotkey = Keys.Right _
        Or pressedCustomHotkey = Keys.Left _
        Or pressedCustomHotkey = Keys.Up _
        Or pressedCustomHotkey = Keys.Down Then
            Exit Sub
        End If

        If m_customMenus.CustomMenues Is Nothing OrElse m_customMenus.CustomMenues.Count = 0 Then
            If Not (LoadCustomKeyCodes() OrElse LoadDefaultKeyCodes()) Then Exit Sub
        End If

        Dim i As Integer
        Dim j As Integer
        Dim keyName As String
        Dim keyCode As Keys

        For i = 0 To m_customMenus.CustomMenues.Count - 1
            For j = 0 To m_customMenus.CustomMenues(i).SubMenues.Count - 1
                keyName = m_customMenus.CustomMenues(i).SubMenues(j).Key
                keyCode = m_customMenus.CustomMenues(i).SubMenues(j).HotKey

                If (keyCode = pressedCustomHotkey AndAlso utmVal.Tools.Exists(keyName) AndAlso utmVal.Tools(keyName).SharedProps.Enabled = True) Then
                    Dim e As ToolClickEventArgs = New ToolClickEventArgs(utmVal.Tools(keyName), DirectCast(Nothing, ListToolItem))
                    Dim bsbt As StateButtonTool
                    ' A state button's Checked is flipped before the handler runs, so the handler
                    ' sees the new state as it would after a real click.
                    If TypeOf utmVal.Tools(keyName) Is StateButtonTool Then
                        bsbt = utmVal.Tools(keyName)
                        bsbt.Checked = Not bsbt.Checked
                    End If
                    utmVal_ToolClick(utmVal.Tools(keyName), e)
                    ' Stops at the first match, so when two entries share a hotkey only the
                    ' earlier one in menu order fires.
                    Exit Sub
                End If
            Next
        Next

    End Sub

    ''' <summary>
    ''' Returns True only when at least one main menu ends up loaded; any exception returns False.
    ''' With no project it returns False, because the fresh instance never gets filled.
    ''' </summary>
    Private Function LoadCustomKeyCodes() As Boolean
        m_customMenus = New Galtarix.Shared.MenuCustomization

        Dim res As Boolean
        Dim projectCustomMenus As Galtarix.Shared.MenuCustomization
        projectCustomMenus = New Galtarix.Shared.MenuCustomization

        Try

            If Not m_oProject Is Nothing Then

                If m_oProject.DocumentReviewAllowCustomKeys Then
                    ' The local file is used only when the project allows custom keys. The project
                    ' file's last main menu is then merged into it.
                    If (File.Exists(m_localCustomHotkeysFile)) Then
                        m_customMenus.LoadXML(m_localCustomHotkeysFile, m_oProject, False)

                        If (File.Exists(m_projCustomHotkeysFile)) Then
                            projectCustomMenus.LoadXML(m_projCustomHotkeysFile, m_oProject, False)

                            Dim w As Galtarix.Shared.MainMenu = projectCustomMenus.CustomMenues(projectCustomMenus.CustomMenues.Count - 1)
                            For Each x As Galtarix.Shared.SubMenu In w.SubMenues
                                If m_customMenus.ToolWithHotkeyExist(x.HotKey) Then
                                    ' Local bindings win over the project's. If the local file
                                    ' binds F5 and the project binds F5 to another tool, the
                                    ' project entry's HotKey becomes 0 and only the local tool
                                    ' responds to F5.
                                    x.HotKey = 0
                                End If
                                If m_customMenus.ToolWithShortcutExist(x.Shortcut) Then
                                    x.Shortcut = 0
                                End If
                            Next

                            ' Appended last, which is the position SetCustomMenus reads.
                            m_customMenus.CustomMenues.Add(projectCustomMenus.CustomMenues(projectCustomMenus.CustomMenues.Count - 1))
                        End If
                    End If
                End If

                'load custom menus
                If (m_customMenus.CustomMenues Is Nothing OrElse m_customMenus.CustomMenues.Count = 0) Then
                    ' This is reached whether or not custom keys are allowed, so when nothing
                    ' local was merged the project file alone supplies the definitions.
                    If (File.Exists(m_projCustomHotkeysFile)) Then
                        m_customMenus.LoadXML(m_projCustomHotkeysFile, m_oProject, False)
                    End If
                End If

            End If
        Catch ex As Exception
            Return False
        End Try

        res = Not (m_customMenus.CustomMenues Is Nothing OrElse m_customMenus.CustomMenues.Count = 0)

        Return res

    End Function

    ''' <summary>
    ''' Replaces m_customMenus with menus built from the default hotkey grid data. It returns True
    ''' only when at least one main menu results and False on any exception.
    ''' </summary>
    Private Function LoadDefaultKeyCodes() As Boolean

        m_customMenus = New Galtarix.Shared.MenuCustomization
        Dim res As Boolean

        Try

            'load default menus
            If (m_customMenus.CustomMenues Is Nothing OrElse m_customMenus.CustomMenues.Count = 0) Then
                m_customMenus = Galtarix.Shared.ctlCustomizeHotkeysGrid.GetCustomizedMenues(Galtarix.Shared.ctlCustomizeHotkeysGrid.GetUIRowDefaultDataList)
            End If

        Catch ex As Exception
            Return False
        End Try

        res = Not (m_customMenus.CustomMenues Is Nothing OrElse m_customMenus.CustomMenues.Count = 0)

        Return res
    End Function

    ''' <summary>
    ''' Each key is suppressed in the review control when IsHardcodedKeyDefaultAssigned returns
    ''' False for it. The control then leaves that key's press unhandled.
    ''' </summary>
    Private Sub InitDocumentReviewCtlHotkeys()
        CtlDocumentReview1.SuppressEnterKeyPress = Not IsHardcodedKeyDefaultAssigned(Keys.Enter)
        CtlDocumentReview1.SuppressSpaceKeyPress = Not IsHardcodedKeyDefaultAssigned(Keys.Space)
        CtlDocumentReview1.SuppressPageUpKeyPress = Not IsHardcodedKeyDefaultAssigned(Keys.PageUp)
        CtlDocumentReview1.SuppressPageDownKeyPress = Not IsHardcodedKeyDefaultAssigned(Keys.PageDown)
    End Sub

End Class
