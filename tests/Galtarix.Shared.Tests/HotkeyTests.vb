' Checks the hotkey customisation grid: its default rows saved to XML and read back, a read from a
' file that does not exist, and a command's hotkey changed through the grid's drop-down list while
' the grid sits in a modal host form. The interactive tests rely on WhenShown giving the n-th
' action the n-th form shown, so a host form can be followed by a question box the test answers.
' The last test compares the offered key lists with the defaults and checks the mapping between
' keypad and main-keyboard plus and minus.
Imports System.IO
Imports Galtarix.Shared

Public Class HotkeyTests

    <Fact>
    Public Sub ExportedHotkeySettingsAreImportedAgain()
        Dim file As String = Path.GetTempFileName()
        Try
            Using grid As New ctlCustomizeHotkeysGrid()
                Dim defaults As List(Of CustomKeyCodeUIRow) = ctlCustomizeHotkeysGrid.GetUIRowDefaultDataList()
                grid.DataSource = defaults

                ' GetTempFileName has already created the file empty, so this save writes over an
                ' existing file and must report True.
                Assert.True(grid.SaveUIRowDataListToFile(file, False, False))
                Dim rows As List(Of CustomKeyCodeUIRow) = grid.GetUIRowDataFromXmlFile(Nothing, file)

                ' The custom menu is left out of this export; an empty custom row takes its place.
                Assert.Equal(defaults.Count, rows.Count)
                ' Only rows 0 to Count-2 are compared field by field; the last row is checked on
                ' its own below, because it comes back as an empty custom row instead of the
                ' default one.
                For i As Integer = 0 To defaults.Count - 2
                    Assert.Equal({defaults(i).MenuName, defaults(i).ToolName, CStr(defaults(i).ShortcutKeyCode), CStr(defaults(i).HotkeyKeyCode), CStr(defaults(i).IsFirst), CStr(defaults(i).IsCustom)},
                                 {rows(i).MenuName, rows(i).ToolName, CStr(rows(i).ShortcutKeyCode), CStr(rows(i).HotkeyKeyCode), CStr(rows(i).IsFirst), CStr(rows(i).IsCustom)})
                Next
                Dim custom As CustomKeyCodeUIRow = rows(rows.Count - 1)
                ' The fields here are in a different order from the loop above: IsCustom comes
                ' before IsFirst.
                Assert.Equal({CustomMenu.KEY_CUSTOM, "", "True", "True"}, {custom.MenuName, custom.ToolName, CStr(custom.IsCustom), CStr(custom.IsFirst)})
            End Using
        Finally
            ' The delete sits in Finally, so a failed assertion still removes the temp file.
            IO.File.Delete(file)
        End Try
    End Sub

    <Fact>
    Public Sub AnUnreadableSettingsFileIsReportedAndGivesNothing()
        InitAppInfo("Document Review")
        Dim caption As String = Nothing
        Using grid As New ctlCustomizeHotkeysGrid()
            ' A new GUID name in the temp folder gives a path with no file; the read reports it in
            ' a message box, the one form the action sees, and returns Nothing.
            Dim rows As List(Of CustomKeyCodeUIRow) = WhenShown(
                Function() grid.GetUIRowDataFromXmlFile(Nothing, Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".xml")),
                Sub(box)
                    caption = box.Text
                    ' The box is closed directly; only its caption, which must match the name
                    ' given to InitAppInfo, matters here.
                    box.Close()
                End Sub)

            Assert.Null(rows)
            Assert.Equal("Document Review", caption)
        End Using
    End Sub

    ''' <summary>A hotkey that another command holds, picked for a command and refused when asked, leaves the command's
    ''' own hotkey shown and stored.</summary>
    <Fact>
    Public Sub ARefusedHotkeyLeavesTheKeptOneShown()
        InitAppInfo("Document Review")
        Dim rows As List(Of CustomKeyCodeUIRow) = ctlCustomizeHotkeysGrid.GetUIRowDefaultDataList()
        Dim shown As New List(Of String)
        Using host As New Form(), hotkeys As New ctlCustomizeHotkeysGrid With {.Dock = DockStyle.Fill}
            host.Controls.Add(hotkeys)
            hotkeys.DataSource = rows
            Dim grid = Find(Of Infragistics.Win.UltraWinGrid.UltraGrid)(hotkeys, "grid")
            ' Row 2, column C4 is Sort Batch's hotkey cell, as the assertion on rows(2).ToolName
            ' below confirms.
            Dim sortBatch = grid.Rows(2).Cells("C4")
            WhenShown(Function() host.ShowDialog(),
                      Sub(f)
                          ' Backspace, the hotkey of Previous Document Problem, picked from Sort Batch's list.
                          sortBatch.DroppedDown = True
                          ' The open list is reached as the editing ComboBox of the DataGridView
                          ' that is the grid's first child control.
                          Dim list = DirectCast(DirectCast(grid.Controls(0), DataGridView).EditingControl, ComboBox)
                          list.SelectedIndex = list.Items.IndexOf("Backspace")
                          list.DroppedDown = False
                          shown.Add(sortBatch.Text)
                          ' Activating another row ends the edit, which raises the question about
                          ' the taken hotkey; the second action answers it with No before the cell
                          ' is read again.
                          grid.Rows(3).Activate()
                          shown.Add(sortBatch.Text)
                          f.Close()
                      End Sub,
                      Sub(box) box.DialogResult = DialogResult.No)
        End Using

        ' Both reads show "(None)": neither the open pick nor the refused change replaces Sort
        ' Batch's own hotkey, stored as 0.
        Assert.Equal({"(None)", "(None)"}, shown)
        Assert.Equal({"SortBatch", "0"}, {rows(2).ToolName, CStr(rows(2).HotkeyKeyCode)})
    End Sub

    ''' <summary>A free hotkey picked in a command's open list and taken with Tab is stored, the Tab handed on as
    ''' Application.Run does (to PreProcessMessage first, where the dialog keys go) and as Application.DoEvents does (to the
    ''' window procedure only).</summary>
    <Fact>
    Public Sub AHotkeyPickedInTheOpenListAndTabbedIsStored()
        Dim rows As List(Of CustomKeyCodeUIRow) = ctlCustomizeHotkeysGrid.GetUIRowDefaultDataList()
        Using host As New Form(), hotkeys As New ctlCustomizeHotkeysGrid With {.Dock = DockStyle.Fill}
            host.Controls.Add(hotkeys)
            hotkeys.DataSource = rows
            Dim grid = Find(Of Infragistics.Win.UltraWinGrid.UltraGrid)(hotkeys, "grid")
            WhenShown(Function() host.ShowDialog(),
                      Sub(f)
                          ' The loop makes two passes: True puts F12 on row 2 and first offers Tab
                          ' to PreProcessMessage; False puts F11 on row 4 and sends Tab only to
                          ' the window procedure.
                          For Each preprocessed As Boolean In {True, False}
                              ' Sort Batch gets F12, Rotate Batch Left F11.
                              grid.Rows(If(preprocessed, 2, 4)).Cells("C4").DroppedDown = True
                              Dim list = DirectCast(DirectCast(grid.Controls(0), DataGridView).EditingControl, ComboBox)
                              list.SelectedIndex = list.Items.IndexOf(If(preprocessed, "F12", "F11"))
                              ' &H100 is WM_KEYDOWN, with the Tab key code as wParam; the message
                              ' is built by hand and addressed to the open list's own window
                              ' handle.
                              Dim tab As Message = Message.Create(list.Handle, &H100, New IntPtr(Keys.Tab), IntPtr.Zero)
                              ' If PreProcessMessage handles the key and returns True, the window
                              ' procedure is skipped, as in a message loop; otherwise the
                              ' protected WndProc is invoked through reflection.
                              If Not (preprocessed AndAlso list.PreProcessMessage(tab)) Then
                                  GetType(Control).GetMethod("WndProc", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(list, {tab})
                              End If
                          Next
                          f.Close()
                      End Sub)
        End Using

        ' Key codes are compared as the strings of their integer Keys values, the way the rows
        ' store them.
        Assert.Equal({"SortBatch", CStr(CInt(Keys.F12)), "BatchRotateLeft", CStr(CInt(Keys.F11))},
                     {rows(2).ToolName, CStr(rows(2).HotkeyKeyCode), rows(4).ToolName, CStr(rows(4).HotkeyKeyCode)})
    End Sub

    <Fact>
    Public Sub EveryDefaultKeyIsOfferedAndKeypadPlusStandsForPlus()
        Dim shortcuts As CustomKeyCodeUI() = CustomShortcut.GetShortcutItemList()
        Dim hotkeys As CustomKeyCodeUI() = CustomHotkey.GetHotkeyItemList()
        For Each row As CustomKeyCodeUIRow In ctlCustomizeHotkeysGrid.GetUIRowDefaultDataList()
            ' Every default row's shortcut and hotkey must be among the offered items, so no
            ' default is lost from the drop-down lists.
            Assert.Contains(row.ShortcutKeyCode, shortcuts.Select(Function(s) s.Keycode))
            Assert.Contains(row.HotkeyKeyCode, hotkeys.Select(Function(h) h.Keycode))
        Next
        Assert.All(shortcuts.Concat(hotkeys), Sub(k) Assert.False(String.IsNullOrEmpty(k.DisplayText)))
        ' A combined key is shown with its modifier as a prefix, for example Control Or F12 as
        ' "Ctrl+F12".
        Assert.Equal("Ctrl+F12", shortcuts.First(Function(s) s.Keycode = (Keys.Control Or Keys.F12)).DisplayText)

        ' Ctrl with keypad Add maps to Ctrl with Oemplus, and Ctrl+Shift+OemMinus maps the other
        ' way to keypad Subtract; a key with no alternative, such as Ctrl+A, gives Shortcut.None
        ' in both directions.
        Assert.Equal(Keys.Control Or Keys.Oemplus, CType(CustomShortcut.GetKeyCodeByAlternative(Keys.Control Or Keys.Add), Keys))
        Assert.Equal(Keys.Control Or Keys.Shift Or Keys.Subtract, CType(CustomShortcut.GetAlternativeKeyCode(Keys.Control Or Keys.Shift Or Keys.OemMinus), Keys))
        Assert.Equal(Shortcut.None, CustomShortcut.GetAlternativeKeyCode(Keys.Control Or Keys.A))
        Assert.Equal(Shortcut.None, CustomShortcut.GetKeyCodeByAlternative(Keys.Control Or Keys.A))
    End Sub

End Class
