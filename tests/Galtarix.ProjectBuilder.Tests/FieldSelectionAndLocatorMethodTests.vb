Imports Galtarix.Cascade.Project
Imports Galtarix.ProjectBuilder
Imports Infragistics.Win.UltraWinGrid

' The field and locator grids of the main window worked by hand: two field rows selected with Ctrl+click get their
' options together, a locator's method cell shows its method again when the user does not replace it, and a field's
' locator cell takes a locator's sub-field.
Public Class FieldSelectionAndLocatorMethodTests

    Private Const WM_KEYDOWN As Integer = &H100, WM_CHAR As Integer = &H102, WM_LBUTTONDOWN As Integer = &H201, WM_LBUTTONUP As Integer = &H202

    ''' <summary>Ctrl held down or let go, as Mono's X11 keyboard keeps it from the key's events.</summary>
    Private Shared Sub HoldCtrl(ByVal down As Boolean)
        Dim flags = Reflection.BindingFlags.Static Or Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic
        Dim keyboard As Object = GetType(Control).Assembly.GetType("System.Windows.Forms.XplatUIX11").GetField("Keyboard", flags).GetValue(Nothing)
        Dim state = DirectCast(keyboard.GetType().GetField("key_state_table", flags).GetValue(keyboard), Byte())
        state(Keys.ControlKey) = If(down, CByte(&H80), CByte(0))
    End Sub

    ''' <summary>A field added, then a click on the first field's row and a Ctrl+click on the second's: the field options
    ''' open for both, and Force capital ticked there is given to both.</summary>
    <Fact>
    Public Sub TwoFieldRowsSelectedWithCtrlClick_GetTheirOptionsTogether()
        Dim window As frmMain = Nothing
        Dim folder As String = ByHandTests.OpenProject(window)
        Try
            Dim fieldDefinitions As ctlFieldDef = window.CtlFieldDef
            Dim view As DataGridView = FieldsAndBenchmarkTests.View(fieldDefinitions.FieldGrid)
            MainWindowTests.NothingShown(Answering(Sub()
                                                       FieldsAndBenchmarkTests.ClickTool(fieldDefinitions, "Add field")
                                                       view.EditingControl.Text = "Total"
                                                       view.EndEdit()
                                                   End Sub))
            For Each row As Integer In {0, 1}
                Dim point As Drawing.Point = ByHandTests.Cell(fieldDefinitions.FieldGrid, row, 0, view)
                HoldCtrl(row = 1)
                Try
                    ByHandTests.Send(view, WM_LBUTTONDOWN, 1, point)
                    ByHandTests.Send(view, WM_LBUTTONUP, 0, point)
                Finally
                    HoldCtrl(False)
                End Try
            Next
            Dim tick As Action(Of Form) =
                Sub(dialog)
                    Dim forceCapital As Object = dialog.Controls.Find("chkForceCapital", True).Single()
                    forceCapital.Checked = True
                    DirectCast(dialog.Controls.Find("btnOK", True).Single(), Object).PerformClick()
                End Sub
            ' Asked whether the class below takes the change too: No.
            Dim shown = Answering(Sub() FieldsAndBenchmarkTests.ClickTool(fieldDefinitions, "FieldProperties"), tick, DialogResult.No)
            Assert.Equal("dlgFieldOptions", shown.First())
            Dim invoice As CscClass = window.Project.ClassByName("Invoice")
            Assert.Equal({True, True}, {"InvoiceNumber", "Total"}.Select(Function(name) invoice.Fields.ItemByName(name).ForceCapital))
        Finally
            ByHandTests.CloseAndDelete(window, folder)
        End Try
    End Sub

    ''' <summary>A key or character reaching a control's window procedure, as the message loop hands on the keys typed
    ''' into a dropped-down list.</summary>
    Private Shared Sub Deliver(ByVal control As Control, ByVal msg As Integer, ByVal key As Integer)
        GetType(Control).GetMethod("WndProc", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(control, {Message.Create(control.Handle, msg, New IntPtr(key), IntPtr.Zero)})
    End Sub

    ''' <summary>Another method picked in the drop-down of the format locator's method cell and taken with Enter (whose
    ''' character, which ends the edit, arrives while "Replace" is asked), and No answered: the locator keeps its
    ''' method, and its cell shows it again.</summary>
    <Fact>
    Public Sub AnotherLocatorMethodTakenWithEnter_NoToReplace_ShowsTheMethodAgain()
        Dim window As frmMain = Nothing
        Dim folder As String = ByHandTests.OpenProject(window)
        Try
            Dim method As UltraGridCell = window.CtlFieldDef.LocatorGrid.Rows(0).Cells(1)
            Dim list As ComboBox = Nothing
            Dim shown = Answering(Sub()
                                      method.DroppedDown = True
                                      list = DirectCast(FieldsAndBenchmarkTests.View(window.CtlFieldDef.LocatorGrid).EditingControl, ComboBox)
                                      list.SelectedIndex = list.FindStringExact("CscDatabaseLocator")
                                      Deliver(list, WM_KEYDOWN, Keys.Enter)
                                  End Sub, New Action(Of Form)(Sub(question)
                                                                   Deliver(list, WM_CHAR, AscW(ControlChars.Cr))
                                                                   question.DialogResult = DialogResult.No
                                                               End Sub))
            Assert.Equal({ctlFieldDef_lng.Replace}, shown)
            Assert.IsType(Of Galtarix.Cascade.FormatLoc.CscFormatLocatorClass)(window.Project.ClassByName("Invoice").Locators.Item(0).LocatorMethod)
            Assert.Equal("CscFormatLocator", method.Text)
        Finally
            ByHandTests.CloseAndDelete(window, folder)
        End Try
    End Sub

    ''' <summary>An amount locator added to the class, and its sub-field "Amounts.Total" chosen in the list of the field's
    ''' locator cell: the field takes the locator and its sub-field, and the project saved and opened again shows and
    ''' keeps both.</summary>
    <Fact>
    Public Sub LocatorSubFieldChosenInTheFieldsLocatorCell_IsKeptAfterSaveAndReopen()
        Dim window As frmMain = Nothing
        Dim folder As String = ByHandTests.OpenProject(window)
        Try
            Dim amounts As New CscLocatorDefClass()
            amounts.Name = "Amounts"
            window.Project.ClassByName("Invoice").Locators.Add(amounts)
            window.Project.ClassByName("Invoice").Locators.ItemByName("Amounts").AssignLocatorMethod(New Galtarix.Cascade.InvoiceLoc.CscGerAmountExtractionClass())
            Dim opened As frmMain = window
            MainWindowTests.NothingShown(Answering(Sub()
                                                       opened.CtlFieldDef.FieldGrid.Rows(0).Cells(2).DroppedDown = True
                                                       Dim list = DirectCast(FieldsAndBenchmarkTests.View(opened.CtlFieldDef.FieldGrid).EditingControl, ComboBox)
                                                       list.SelectedIndex = list.FindStringExact("Amounts.Total")
                                                       list.DroppedDown = False
                                                   End Sub))
            MainWindowTests.NothingShown(Answering(Sub() MainWindowTests.Click(opened, "SaveProject")))
            MainWindowTests.NothingShown(MainWindowTests.CloseMainWindow(window))
            window = Nothing
            window = New frmMain()
            window.ProjectFilename = IO.Path.Combine(folder, "Project.fpr").Replace("/", "\")
            MainWindowTests.NothingShown(MainWindowTests.OpenMainWindow(window))
            Dim field As CscFieldDef = window.Project.ClassByName("Invoice").Fields.Item(0)
            Assert.Equal({"Amounts", "Total"}, {field.Locator, field.LocatorSubField})
            Assert.Equal("Amounts.Total", window.CtlFieldDef.FieldGrid.Rows(0).Cells(2).Text)
        Finally
            ByHandTests.CloseAndDelete(window, folder)
        End Try
    End Sub

End Class
