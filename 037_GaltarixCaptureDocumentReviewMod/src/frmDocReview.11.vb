' Keeps the toolbar manager's menus and shortcuts in step with user and project hotkey
' customizations. LoadCustomKeyCodes fills the shared _customMenus from the local and project XML
' files. SetCustomShortcutKeys uses _customMenus to rebuild the "custom" popup through
' SetCustomMenus, then assigns shortcuts to tools and to their "2"-suffixed twins.
' TriggerCustomHotkey matches a pressed key against the same _customMenus and routes it through
' utmVal_ToolClick as if the tool had been clicked. UpdateCustomMenu and SetDuplicatedToolsStates
' copy enabled states so that custom entries and duplicated tools match their primary tools.
Imports Infragistics.Win.UltraWinToolbars
Imports Galtarix.Cascade.Project
Imports Galtarix.DocumentReview
Imports Galtarix.Oem
Imports Galtarix.Shared
Imports Infragistics.Win
Imports Galtarix.Cascade.XDoc
Partial Public Class frmDocReview
    Inherits Form

#Region "Methods"

    ''' <summary>
    ''' Does nothing until SetCustomMenus has created the "custom" popup, so it is only useful after
    ''' shortcut setup has run.
    ''' </summary>
    Private Sub UpdateCustomMenu()
        ' Get the custom menu
        If Not utmVal.Tools.Exists("custom") Then
            Return
        End If
        Dim toolCustom As PopupMenuTool = CType(utmVal.Tools("custom"), PopupMenuTool)
        toolCustom.SharedProps.Visible = True

        ' Go through tools within the custom menu
        For nCustomCount As Integer = 0 To toolCustom.Tools.Count - 1
            ' Each child's key is the submenu key assigned in SetCustomMenus, so the review
            ' control decides enablement per submenu key rather than per caption.
            toolCustom.Tools(nCustomCount).SharedProps.Enabled = CtlDocumentReview1.IsCustomMenuEnabled(toolCustom.Tools(nCustomCount).Key)
        Next
    End Sub

    ''' <summary>
    ''' Sets the enabled state for duplicated tools
    ''' </summary>
    Private Sub SetDuplicatedToolsStates()
        'Update the state of different tool pairs
        utmVal.Tools("ExpandAll2").SharedProps.Enabled = utmVal.Tools("ExpandAll").SharedProps.Enabled
        ' These Expand, Collapse and Zoom copies (suffixes 2 and 3) are indexed directly without
        ' an Exists check, so the toolbar layout is expected to define every one of them.
        utmVal.Tools("ExpandAll3").SharedProps.Enabled = utmVal.Tools("ExpandAll").SharedProps.Enabled
        utmVal.Tools("CollapseAll2").SharedProps.Enabled = utmVal.Tools("CollapseAll").SharedProps.Enabled
        utmVal.Tools("CollapseAll3").SharedProps.Enabled = utmVal.Tools("CollapseAll").SharedProps.Enabled
        utmVal.Tools("ZoomIn2").SharedProps.Enabled = utmVal.Tools("ZoomIn").SharedProps.Enabled
        utmVal.Tools("ZoomIn3").SharedProps.Enabled = utmVal.Tools("ZoomIn").SharedProps.Enabled
        utmVal.Tools("ZoomOut2").SharedProps.Enabled = utmVal.Tools("ZoomOut").SharedProps.Enabled
        utmVal.Tools("ZoomOut3").SharedProps.Enabled = utmVal.Tools("ZoomOut").SharedProps.Enabled
        ' From here on, only the "2" copy is checked with Exists, so a layout without it is
        ' skipped; the primary tool is still indexed directly and is assumed present whenever its
        ' copy is.
        If utmVal.Tools.Exists("Reclassify2") Then
            utmVal.Tools("Reclassify2").SharedProps.Enabled = utmVal.Tools("Reclassify").SharedProps.Enabled
        End If
        If utmVal.Tools.Exists("DeletePage2") Then
            utmVal.Tools("DeletePage2").SharedProps.Enabled = utmVal.Tools("DeletePage").SharedProps.Enabled
        End If
        If utmVal.Tools.Exists("Display Color Image...2") Then
            utmVal.Tools("Display Color Image...2").SharedProps.Enabled = utmVal.Tools("Display Color Image...").SharedProps.Enabled
        End If
        If utmVal.Tools.Exists("DeleteDocument2") Then
            utmVal.Tools("DeleteDocument2").SharedProps.Enabled = utmVal.Tools("DeleteDocument").SharedProps.Enabled
        End If
        If utmVal.Tools.Exists("BestFit2") Then
            utmVal.Tools("BestFit2").SharedProps.Enabled = utmVal.Tools("BestFit").SharedProps.Enabled
        End If
        If utmVal.Tools.Exists("FirstDocument2") Then
            utmVal.Tools("FirstDocument2").SharedProps.Enabled = utmVal.Tools("FirstDocument").SharedProps.Enabled
        End If
        If utmVal.Tools.Exists("PreviousDocument2") Then
            utmVal.Tools("PreviousDocument2").SharedProps.Enabled = utmVal.Tools("PreviousDocument").SharedProps.Enabled
        End If
        If utmVal.Tools.Exists("NextDocument2") Then
            utmVal.Tools("NextDocument2").SharedProps.Enabled = utmVal.Tools("NextDocument").SharedProps.Enabled
        End If
        If utmVal.Tools.Exists("LastDocument2") Then
            utmVal.Tools("LastDocument2").SharedProps.Enabled = utmVal.Tools("LastDocument").SharedProps.Enabled
        End If
        If utmVal.Tools.Exists("NextProblem2") Then
            utmVal.Tools("NextProblem2").SharedProps.Enabled = utmVal.Tools("NextProblem").SharedProps.Enabled
        End If
        If utmVal.Tools.Exists("PreviousProblem2") Then
            utmVal.Tools("PreviousProblem2").SharedProps.Enabled = utmVal.Tools("PreviousProblem").SharedProps.Enabled
        End If
        If utmVal.Tools.Exists("Reject2") Then
            utmVal.Tools("Reject2").SharedProps.Enabled = utmVal.Tools("Reject").SharedProps.Enabled
        End If
        If utmVal.Tools.Exists("Unreject2") Then
            utmVal.Tools("Unreject2").SharedProps.Enabled = utmVal.Tools("Unreject").SharedProps.Enabled
        End If
        If utmVal.Tools.Exists("RotateLeft2") Then
            utmVal.Tools("RotateLeft2").SharedProps.Enabled = utmVal.Tools("RotateLeft").SharedProps.Enabled
        End If
        If utmVal.Tools.Exists("RotateRight2") Then
            utmVal.Tools("RotateRight2").SharedProps.Enabled = utmVal.Tools("RotateRight").SharedProps.Enabled
        End If
        If utmVal.Tools.Exists("PageRotate1802") Then
            utmVal.Tools("PageRotate1802").SharedProps.Enabled = utmVal.Tools("PageRotate180").SharedProps.Enabled
        End If
        If utmVal.Tools.Exists("Confirm2") Then
            utmVal.Tools("Confirm2").SharedProps.Enabled = utmVal.Tools("Confirm").SharedProps.Enabled
        End If
        If utmVal.Tools.Exists("Split2") Then
            utmVal.Tools("Split2").SharedProps.Enabled = utmVal.Tools("Split").SharedProps.Enabled
        End If
        If utmVal.Tools.Exists("MergeDocument2") Then
            utmVal.Tools("MergeDocument2").SharedProps.Enabled = utmVal.Tools("MergeDocument").SharedProps.Enabled
        End If
        If utmVal.Tools.Exists("MergeSelectedDocuments2") Then
            utmVal.Tools("MergeSelectedDocuments2").SharedProps.Enabled = utmVal.Tools("MergeSelectedDocuments").SharedProps.Enabled
        End If
        If utmVal.Tools.Exists("Force valid2") Then
            utmVal.Tools("Force valid2").SharedProps.Enabled = utmVal.Tools("Force valid").SharedProps.Enabled
        End If
        If utmVal.Tools.Exists("Clear force valid2") Then
            utmVal.Tools("Clear force valid2").SharedProps.Enabled = utmVal.Tools("Clear force valid").SharedProps.Enabled
        End If
        If utmVal.Tools.Exists("MoveToBeginDocument2") Then
            utmVal.Tools("MoveToBeginDocument2").SharedProps.Enabled = utmVal.Tools("MoveToBeginDocument").SharedProps.Enabled
        End If
        If utmVal.Tools.Exists("MoveUpDocument2") Then
            utmVal.Tools("MoveUpDocument2").SharedProps.Enabled = utmVal.Tools("MoveUpDocument").SharedProps.Enabled
        End If
        If utmVal.Tools.Exists("MoveDownDocument2") Then
            utmVal.Tools("MoveDownDocument2").SharedProps.Enabled = utmVal.Tools("MoveDownDocument").SharedProps.Enabled
        End If
        If utmVal.Tools.Exists("MoveToEndDocument2") Then
            utmVal.Tools("MoveToEndDocument2").SharedProps.Enabled = utmVal.Tools("MoveToEndDocument").SharedProps.Enabled
        End If
        If utmVal.Tools.Exists("DocumentRotate1802") Then
            utmVal.Tools("DocumentRotate1802").SharedProps.Enabled = utmVal.Tools("DocumentRotate180").SharedProps.Enabled
        End If
        If utmVal.Tools.Exists("DocumentRotateLeft2") Then
            utmVal.Tools("DocumentRotateLeft2").SharedProps.Enabled = utmVal.Tools("DocumentRotateLeft").SharedProps.Enabled
        End If
        If utmVal.Tools.Exists("DocumentRotateRight2") Then
            utmVal.Tools("DocumentRotateRight2").SharedProps.Enabled = utmVal.Tools("DocumentRotateRight").SharedProps.Enabled
        End If
        If utmVal.Tools.Exists("BatchRotate1802") Then
            utmVal.Tools("BatchRotate1802").SharedProps.Enabled = utmVal.Tools("BatchRotate180").SharedProps.Enabled
        End If
        If utmVal.Tools.Exists("BatchRotateLeft2") Then
            utmVal.Tools("BatchRotateLeft2").SharedProps.Enabled = utmVal.Tools("BatchRotateLeft").SharedProps.Enabled
        End If
        If utmVal.Tools.Exists("BatchRotateRight2") Then
            utmVal.Tools("BatchRotateRight2").SharedProps.Enabled = utmVal.Tools("BatchRotateRight").SharedProps.Enabled
        End If
        If utmVal.Tools.Exists("CopyPageToNewDocument2") Then
            utmVal.Tools("CopyPageToNewDocument2").SharedProps.Enabled = utmVal.Tools("CopyPageToNewDocument").SharedProps.Enabled
        End If
    End Sub

    ''' <summary>
    ''' Applies customized shortcuts to existing tools and gives each tool's "2" twin an alternative
    ''' shortcut, creating a hidden twin when the layout has none.
    ''' </summary>
    Private Sub SetCustomShortcutKeys()

        ' AndAlso short-circuits, so LoadDefaultKeyCodes runs only when the user/project load
        ' returns False; if both fail, the toolbar keeps its current shortcuts and menus.
        If Not LoadCustomKeyCodes() AndAlso Not LoadDefaultKeyCodes() Then
            Return
        End If
        ' Must follow the load because it reads the last main menu in _customMenus, and must
        ' precede the loop so the custom buttons it creates exist when shortcuts are assigned.
        SetCustomMenus()
        Dim commandKey As String
        Dim toolKey As String
        Dim c1, c2 As Shortcut
        For intMenuCount As Integer = 0 To _customMenus.CustomMenues.Count - 1
            For intCounter As Integer = 0 To _customMenus.CustomMenues(intMenuCount).SubMenues.Count - 1
                commandKey = _customMenus.CustomMenues(intMenuCount).SubMenues(intCounter).Key
                ' The shortcut is stored as a number in the customization and cast to the WinForms
                ' Shortcut enum here.
                c1 = CType(_customMenus.CustomMenues(intMenuCount).SubMenues(intCounter).Shortcut, Shortcut)
                If utmVal.Tools.Exists(commandKey) Then
                    utmVal.Tools(commandKey).SharedProps.Shortcut = c1
                    'set the custom alternative shortcut key for the tool (same as the custom shortcut key but with Ctl)
                    c2 = CustomShortcut.GetAlternativeKeyCode(CInt(c1))
                    ' The twin key is the command key plus "2", for example "NextDocument" becomes
                    ' "NextDocument2", which is the same naming SetDuplicatedToolsStates uses to
                    ' mirror enabled state.
                    toolKey = commandKey + "2"
                    If utmVal.Tools.Exists(toolKey) Then
                        utmVal.Tools(toolKey).SharedProps.Shortcut = c2
                    ElseIf Not c2.Equals(Shortcut.None) Then
                        Dim newTool As ButtonTool = New ButtonTool(toolKey)
                        newTool.SharedProps.Shortcut = c2
                        newTool.SharedProps.Visible = False
                        utmVal.Tools.Add(newTool)
                    End If
                End If
            Next
        Next
    End Sub
    ''' <summary>
    ''' Discards any existing "custom" popup together with its child tools, then rebuilds it from
    ''' the last main menu in _customMenus when the project allows custom menus.
    ''' </summary>
    Private Sub SetCustomMenus()
        Dim toolCustom As ToolBase
        If utmVal.Tools.Exists("custom") Then
            Dim toolCustomPopup As PopupMenuTool = CType(utmVal.Tools("custom"), PopupMenuTool)
            Do While toolCustomPopup.Tools.Count > 0
                ' Removes the last child each pass; the popup's Count falls because removing a
                ' tool from utmVal.Tools also drops its instance from the popup.
                utmVal.Tools.Remove(utmVal.Tools(toolCustomPopup.Tools(toolCustomPopup.Tools.Count - 1).Key))
            Loop
            utmVal.Tools.Remove(utmVal.Tools("custom"))
        End If
        ' Reached from SetCustomShortcutKeys only after a load has reported at least one main
        ' menu; the last entry is used because LoadCustomKeyCodes appends the project menu at the
        ' end.
        Dim mainMenu As MainMenu = _customMenus.CustomMenues(_customMenus.CustomMenues.Count - 1)
        If mainMenu.Type = 1 AndAlso Not _cscProject Is Nothing AndAlso _cscProject.DocumentReviewAllowCustomMenu AndAlso _cscProject.DocumentReviewMainMenus.Count() <> 0 Then
            Dim subMenueInProject As Boolean = True
            Try
                If Not mainMenu Is Nothing AndAlso Not mainMenu.SubMenues Is Nothing Then
                    ' Validation pass: every submenu key is looked up in the project's first main
                    ' menu and the result is discarded; any exception marks the menu as not in the
                    ' project and shows a warning naming the project hotkeys file.
                    For nCustomCount As Integer = 1 To mainMenu.SubMenues.Count
                        Dim subMenu As CscSubMenu = _cscProject.DocumentReviewMainMenus.ItemByIndex(0).SubMenus.ItemByKey(mainMenu.SubMenues(nCustomCount - 1).Key)
                    Next
                End If
            Catch ex As Exception
                subMenueInProject = False
                MessageBox.Show(String.Format(My.Resources.frmDocReview_lng.ErrorLoadingShortCutDefinition, _projCustomHotkeysFile) & vbCrLf & "(" & ex.Message & ")", Main._oem.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)

            End Try

            ' A failed validation skips building the popup entirely, leaving the menu bar without
            ' a "custom" entry.
            If subMenueInProject AndAlso Not mainMenu Is Nothing Then
                toolCustom = New PopupMenuTool("custom")
                ' This caption is overwritten two lines below, so the visible caption comes from
                ' the project's first main menu.
                toolCustom.SharedProps.Caption = mainMenu.Key
                toolCustom.SharedProps.Visible = True
                toolCustom.SharedProps.Caption = _cscProject.DocumentReviewMainMenus.ItemByIndex(0).Caption
                Me.utmVal.Tools.Add(toolCustom)
                If Not mainMenu.SubMenues Is Nothing Then
                    For nCustomCount As Integer = 1 To mainMenu.SubMenues.Count()
                        ' Each button is keyed by its submenu key, which is the key that
                        ' UpdateCustomMenu, SetCustomShortcutKeys and TriggerCustomHotkey look up;
                        ' the caption then comes from the matching project submenu.
                        Dim copybtnTool As New ButtonTool(mainMenu.SubMenues(nCustomCount - 1).Key)
                        copybtnTool.SharedProps.Caption = mainMenu.SubMenues(nCustomCount - 1).Key
                        Dim subMenu As CscSubMenu = _cscProject.DocumentReviewMainMenus.ItemByIndex(0).SubMenus.ItemByKey(mainMenu.SubMenues(nCustomCount - 1).Key)
                        copybtnTool.SharedProps.Caption = subMenu.Caption
                        Me.utmVal.Tools.Add(copybtnTool)
                        ' The button has to be in utmVal.Tools before the popup can add an
                        ' instance of it by key.
                        CType(toolCustom, PopupMenuTool).Tools.AddTool(copybtnTool.Key)
                    Next
                End If
                ' Inserted before the last tool of the "Menu" toolbar; with five tools it goes to
                ' index 4 and becomes the second-to-last entry.
                Me.utmVal.Toolbars("Menu").Tools.InsertTool(Me.utmVal.Toolbars("Menu").Tools.Count - 1, toolCustom.Key)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Runs the enabled tool whose customized hotkey equals the pressed key, as though the user had
    ''' clicked it.
    ''' </summary>
    Private Sub TriggerCustomHotkey(pressedCustomHotkey As Keys)
        ' None and the navigation keys are never dispatched, so they keep their normal handling;
        ' this also means a hotkey cleared to 0 can never match.
        If pressedCustomHotkey = Keys.None Or pressedCustomHotkey = Keys.Home Or pressedCustomHotkey = Keys.End Or
            pressedCustomHotkey = Keys.Right Or pressedCustomHotkey = Keys.Left Or pressedCustomHotkey = Keys.Up Or
            pressedCustomHotkey = Keys.Down Then
            Return
        End If

        ' Loads the customization only when nothing is in memory, with the same default fallback
        ' as SetCustomShortcutKeys; otherwise the already loaded menus are reused.
        If (_customMenus.CustomMenues Is Nothing OrElse _customMenus.CustomMenues.Count = 0) AndAlso
           Not LoadCustomKeyCodes() AndAlso Not LoadDefaultKeyCodes() Then
            Return
        End If

        Dim toolKey As String
        Dim hotkey As Keys
        For intMenuCount As Integer = 0 To _customMenus.CustomMenues.Count - 1
            For intCounter As Integer = 0 To _customMenus.CustomMenues(intMenuCount).SubMenues.Count - 1
                toolKey = _customMenus.CustomMenues(intMenuCount).SubMenues(intCounter).Key
                hotkey = CType(_customMenus.CustomMenues(intMenuCount).SubMenues(intCounter).HotKey, Keys)
                ' Menus and submenus are scanned in order and the first match that exists and is
                ' enabled wins; disabled tools never fire from a hotkey.
                If hotkey.Equals(pressedCustomHotkey) AndAlso
                    utmVal.Tools.Exists(toolKey) AndAlso utmVal.Tools(toolKey).SharedProps.Enabled Then
                    Dim toolClickEventArgs As New ToolClickEventArgs(utmVal.Tools(toolKey), Nothing)
                    ' A state button is toggled before the handler runs, so the handler sees the
                    ' new Checked value, just as it would after a real click.
                    If TypeOf utmVal.Tools(toolKey) Is StateButtonTool Then
                        'toogle state button
                        Dim toolState As StateButtonTool = CType(utmVal.Tools(toolKey), StateButtonTool)
                        toolState.Checked = Not toolState.Checked
                    End If
                    utmVal_ToolClick(utmVal.Tools(toolKey), toolClickEventArgs)
                    Return
                End If
            Next
        Next
    End Sub
    ''' <summary>
    ''' Rebuilds _customMenus from scratch on each call so a failed or empty load never leaves stale
    ''' entries behind; returns True only when at least one main menu was loaded.
    ''' </summary>
    Private Function LoadCustomKeyCodes() As Boolean
        _customMenus = New MenuCustomization
        Dim projectMenues As New MenuCustomization
        Try
            If Not _cscProject Is Nothing Then
                ' The user's local file is read only when the project allows custom keys and the
                ' file exists; the project file is merged in only in that case.
                If _cscProject.DocumentReviewAllowCustomKeys AndAlso System.IO.File.Exists(_localCustomHotkeysFile) Then
                    _customMenus.LoadXML(_localCustomHotkeysFile, _cscProject, False, True)
                    If System.IO.File.Exists(_projCustomHotkeysFile) Then
                        projectMenues.LoadXML(_projCustomHotkeysFile, _cscProject, False, True)
                        Dim projectMenues2 As MainMenu = projectMenues.CustomMenues(projectMenues.CustomMenues.Count - 1)
                        For Each subMenu As SubMenu In projectMenues2.SubMenues
                            ' User bindings take priority: for example, if the user binds a key to
                            ' tool A and the project binds the same key to tool B, B's hotkey
                            ' becomes 0, so only A can be triggered.
                            If _customMenus.ToolWithHotkeyExist(subMenu.HotKey) Then
                                subMenu.HotKey = 0 'hotkey already defined by the user
                            End If
                            If _customMenus.ToolWithShortcutExist(subMenu.Shortcut) Then
                                subMenu.Shortcut = 0 'shortcut already defined by the user
                            End If
                        Next
                        ' The project's last main menu is appended at the end, which is the entry
                        ' SetCustomMenus later reads to build the custom popup.
                        _customMenus.CustomMenues.Add(projectMenues.CustomMenues(projectMenues.CustomMenues.Count - 1))
                    End If
                End If
                ' Without a usable local customization, the project file alone is loaded.
                If _customMenus.CustomMenues Is Nothing OrElse _customMenus.CustomMenues.Count = 0 Then
                    If System.IO.File.Exists(_projCustomHotkeysFile) Then
                        _customMenus.LoadXML(_projCustomHotkeysFile, _cscProject, False, True)
                    End If

                End If
            End If
        Catch ex As Exception
            ' Any exception while loading counts as failure, so callers go on to
            ' LoadDefaultKeyCodes.
            Return False
        End Try
        Return Not (_customMenus.CustomMenues Is Nothing OrElse _customMenus.CustomMenues.Count = 0)
    End Function

#End Region

End Class
