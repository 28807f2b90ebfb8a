' UI tests of the validation form designer and its dialogs, driven through a private WhenShown
' that runs the modal call, acts once on the first visible form and closes it unless told
' otherwise, then rethrows any exception raised on the UI thread. The constructor sets the locator
' registry names and the OEM resources, then builds an Invoice class with two simple fields in a
' fresh project. Tests act as a user would: they click toolbar tools, send mouse events through
' reflection and open property-grid editors through their UITypeEditor. They then check the
' class's validation form and, where it matters, a project saved to a string and loaded again.
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports Galtarix.OEM

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class DesignerTests

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test starts from a project with no
    ''' validation form yet.
    ''' </summary>
    Private ReadOnly _project As New CscProjectClass()
    Private ReadOnly _invoice As CscClass

    Public Sub New()
        ' As the project builder starts the designer: its OEM resources (from the test's folder).
        Galtarix.Locator.modInfo.REG_ROOT = "Software\Galtarix\Transformation\4.0"
        Galtarix.Locator.modInfo.REG_SEC_SETTINGS = "Settings"
        ' The OEM resources come from the folder that holds the test assembly and have to be in
        ' place before any designer opens.
        modMain.Init(New OEMInfo().InitProjectBuilderResources(IO.Path.GetDirectoryName(GetType(DesignerTests).Assembly.Location)), "")
        ' The fields are added as InvoiceNumber and then Amount; the default-layout tests below
        ' expect that order.
        _invoice = _project.AddClass("Invoice", "")
        _invoice.Fields.AddByName("InvoiceNumber", CscExtractionFieldType.CscFieldTypeSimpleField, Nothing)
        _invoice.Fields.AddByName("Amount", CscExtractionFieldType.CscFieldTypeSimpleField, Nothing)
    End Sub

    ''' <summary>Runs the modal designer as the program does and acts on it once it shows.</summary>
    Private Shared Sub WhenShown(ByVal run As Action, ByVal act As Action(Of Form), Optional ByVal close As Boolean = True)
        ' done makes the action run only once; in nested calls the outer handler is still
        ' registered, and without this flag it would also act on the inner dialog.
        Dim done As Boolean = False
        Dim failure As Exception = Nothing
        ' Only the first exception is kept; later ones, which often follow from it, do not replace
        ' it.
        Dim onError As Threading.ThreadExceptionEventHandler = Sub(sender, e) failure = If(failure, e.Exception)
        Dim onIdle As EventHandler =
            Sub(sender, e)
                ' The last visible entry in OpenForms is taken as the form just shown, which in
                ' nested calls is the innermost dialog.
                Dim shown As Form = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Visible)
                ' Idle can fire before the form is visible; returning without setting done lets a
                ' later idle event act on it.
                If shown Is Nothing OrElse done Then Return
                done = True
                Try
                    act(shown)
                Finally
                    ' Closing in Finally ends the modal loop even when the action fails, so a
                    ' failure shows up as an error instead of a hang; callers pass close:=False
                    ' when the action itself clicks OK or Cancel.
                    If close Then shown.Close()
                End Try
            End Sub
        AddHandler Application.Idle, onIdle
        ' Exceptions from event handlers inside the modal loop arrive here instead of leaving run,
        ' so they are collected and thrown once run returns.
        AddHandler Application.ThreadException, onError
        Try
            run()
        Finally
            RemoveHandler Application.Idle, onIdle
            RemoveHandler Application.ThreadException, onError
        End Try
        ' The designer's exception is kept as the inner exception, so the test output shows where
        ' it arose.
        If failure IsNot Nothing Then Throw New Exception("The designer failed", failure)
    End Sub

    ''' <summary>The designer as the project builder sets it up: its settings section.</summary>
    Private Shared Function Designer() As frmValidationDesign
        ' The registry root and section match the values the constructor sets for the locator.
        Return New frmValidationDesign With {.RegRoot = "SOFTWARE\Galtarix\Transformation\4.0", .RegSection = "Settings"}
    End Function

    Private Shared Function Find(Of T As Control)(ByVal parent As Control, ByVal name As String) As T
        Return DirectCast(parent.Controls.Find(name, True)(0), T)
    End Function

    Private Shared Function FindAll(Of T As Control)(ByVal parent As Control) As IEnumerable(Of T)
        ' The recursion stops at a match, so a T nested inside another T is not returned; only the
        ' outermost one is.
        Return parent.Controls.Cast(Of Control)().SelectMany(Function(c) If(TypeOf c Is T, {DirectCast(c, T)}, FindAll(Of T)(c)))
    End Function

    ''' <summary>The user acts on a control with the mouse (left button, client coordinates).</summary>
    Private Shared Sub Mouse(ByVal target As Control, ByVal action As String, ByVal x As Integer, ByVal y As Integer)
        ' OnMouseDown, OnMouseMove and OnMouseUp are protected, so they are invoked through
        ' reflection with a single left click and no wheel movement.
        GetType(Control).GetMethod("OnMouse" & action, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(target, {New MouseEventArgs(MouseButtons.Left, 1, x, y, 0)})
    End Sub

    <Fact>
    Public Sub AFieldAndAButtonDroppedOnTheCanvas_AreSavedToTheClassForm_AndAFrameSelectsBoth()
        ' An empty form of one tab, as Clear leaves it.
        _invoice.DeleteValidationForm(True, 0)
        Dim selected As Integer = 0
        Dim modified As Boolean = False
        ' ShowValDesign returns whether anything was changed, and that value is kept for the
        ' assertion.
        WhenShown(Sub() modified = Designer().ShowValDesign(_project, _invoice, Nothing, 0),
                  Sub(f)
                      Dim canvas As DesignerPanel = FindAll(Of DesignerPanel)(f).Single()
                      ' CreateField returns True when the field is placed on the canvas.
                      Assert.True(canvas.CreateField("Amount", CscExtractionFieldType.CscFieldTypeSimpleField))
                      canvas.CreateButton()
                      ' A frame drawn over the canvas from its corner selects both, and the grid shows them.
                      Mouse(canvas, "Down", 1, 1)
                      Mouse(canvas, "Move", canvas.Width - 2, canvas.Height - 2)
                      Mouse(canvas, "Up", canvas.Width - 2, canvas.Height - 2)
                      ' The property grid shows the selection, so its count of selected objects
                      ' counts the framed items.
                      selected = FindAll(Of PropertyGrid)(f).Single().SelectedObjects.Length
                  End Sub)

        Assert.True(modified)
        Assert.Equal(2, selected)
        Dim tab As CscValidationTab = _invoice.ValidationForm(0).ValidationTabs.ItemByIndex(0)
        Assert.Equal("Amount", tab.ValidationFields.ItemByIndex(0).FieldName)
        Assert.Equal(1, tab.ValidationButtons.Count)
        ' The project keeps the form in its file.
        Dim reloaded As New CscProjectClass()
        ' Saving and loading through strings shows the new field and button are part of the
        ' project's data, not only the designer's.
        reloaded.LoadFromString(_project.SaveToString())
        Dim savedTab As CscValidationTab = reloaded.get_ClassByName("Invoice").ValidationForm(0).ValidationTabs.ItemByIndex(0)
        Assert.True(savedTab.ValidationFields.Exists("Amount"))
        Assert.Equal(tab.ValidationButtons.ItemByIndex(0).Name, savedTab.ValidationButtons.ItemByIndex(0).Name)
    End Sub

    ''' <summary>
    ''' Add Button of the toolbar beside the canvas puts the button where the canvas shows it whole (the control under
    ''' its middle is the button), and a drag with the mouse moves it and its definition.
    ''' </summary>
    <Fact>
    Public Sub AddButton_PutsTheButtonWhereTheCanvasShowsIt_AndADragMovesIt()
        Dim under As Control = Nothing, button As ValButton = Nothing, shown As Boolean
        Dim before As Point, after As Point
        WhenShown(Sub() Call Designer().ShowValDesign(_project, _invoice, Nothing, 0),
                  Sub(f)
                      ' The tool strip is the left dock area with a width above zero; other left
                      ' dock areas may exist empty.
                      Dim toolbar = FindAll(Of Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea)(f).Single(Function(area) area.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left AndAlso area.Width > 0)
                      ' Each ToolStripItem carries its ToolBase in Tag, so the Add Button tool is
                      ' found by its key "AddButton" and clicked.
                      toolbar.Controls.OfType(Of ToolStrip)().SelectMany(Function(strip) strip.Items.Cast(Of ToolStripItem)()).Single(Function(tool) TypeOf tool.Tag Is Infragistics.Win.UltraWinToolbars.ToolBase AndAlso DirectCast(tool.Tag, Infragistics.Win.UltraWinToolbars.ToolBase).Key = "AddButton").PerformClick()
                      ' DoEvents lets the messages posted by the click run before the new button
                      ' is looked up.
                      Application.DoEvents()
                      button = FindAll(Of ValButton)(f).Single()
                      ' shown is True only when the button's bounds lie wholly inside its parent's
                      ' client area.
                      shown = button.Parent.ClientRectangle.Contains(button.Bounds)
                      Dim middle As Point = button.Parent.PointToScreen(New Point(button.Left + button.Width \ 2, button.Top + button.Height \ 2))
                      under = f
                      ' Starting at the form, GetChildAtPoint is followed down through the
                      ' button's middle until it reaches a ValItem or finds no child; the
                      ' assertion then requires that control to be the button itself.
                      Do Until TypeOf under Is ValItem
                          Dim child As Control = under.GetChildAtPoint(under.PointToClient(middle))
                          If child Is Nothing Then Exit Do
                          under = child
                      Loop
                      ' The user presses the mouse on it and moves it 40 to the right and 40 down.
                      before = button.Location
                      ' Cursor.Position and the event coordinates move together by 40, 40, so the
                      ' drag sees the same move from either source.
                      Cursor.Position = middle
                      Mouse(button, "Down", button.Width \ 2, button.Height \ 2)
                      Cursor.Position = middle + New Size(40, 40)
                      Mouse(button, "Move", button.Width \ 2 + 40, button.Height \ 2 + 40)
                      Mouse(button, "Up", button.Width \ 2 + 40, button.Height \ 2 + 40)
                      after = button.Location
                  End Sub)

        Assert.True(shown)
        Assert.Same(button, under)
        ' It lands on the grid point nearest to where the mouse took it (the grid is 8 px).
        Assert.InRange(after.X - before.X, 36, 44)
        Assert.InRange(after.Y - before.Y, 36, 44)
        Dim definition As CscValidationButton = _invoice.ValidationForm(0).ValidationTabs.ItemByIndex(0).ValidationButtons.ItemByIndex(0)
        ' The stored definition must hold the same Left and Top as the control, so the move
        ' reaches the class's form.
        Assert.Equal({after.X, after.Y}, {definition.Left, definition.Top})
    End Sub

    <Fact>
    Public Sub InsertTab_OfTheToolbar_AddsATab_AndTheDesignerReportsTheChange()
        ' The default layout has one tab, so the click must bring the count to 2.
        _invoice.CreateValidationForm(0)
        _invoice.LocalValidationForm(0).CreateDefaultLayout()
        Dim modified As Boolean = False
        WhenShown(Sub() modified = Designer().ShowValDesign(_project, _invoice, Nothing, 0),
                  Sub(f)
                      Dim toolbar = FindAll(Of Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea)(f).Single(Function(area) area.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left AndAlso area.Width > 0)
                      toolbar.Controls.OfType(Of ToolStrip)().SelectMany(Function(strip) strip.Items.Cast(Of ToolStripItem)()).Single(Function(tool) TypeOf tool.Tag Is Infragistics.Win.UltraWinToolbars.ToolBase AndAlso DirectCast(tool.Tag, Infragistics.Win.UltraWinToolbars.ToolBase).Key = "Insert Tab").PerformClick()
                  End Sub)

        Assert.Equal(2, _invoice.ValidationForm(0).ValidationTabs.Count)
        Assert.True(modified)
    End Sub

    <Fact>
    Public Sub TheTabOrder_MovesTheLastFieldUp()
        _invoice.CreateValidationForm(0)
        _invoice.LocalValidationForm(0).CreateDefaultLayout()
        Dim tab As CscValidationTab = _invoice.ValidationForm(0).ValidationTabs.ItemByIndex(0)
        Dim amount As CscValidationField = tab.ValidationFields.ItemByIndex(1)
        ' The default layout numbers the tab order from 1 in field order: InvoiceNumber 1, Amount
        ' 2.
        Assert.Equal({1, 2}, {tab.ValidationFields.ItemByIndex(0).TabIndex, amount.TabIndex})

        Dim result As DialogResult
        Dim under As Control = Nothing, up As Infragistics.Win.Misc.UltraButton = Nothing
        ' Using disposes the dialog once Start has returned.
        Using dlg As New frmTabOrder()
            WhenShown(Sub() result = dlg.Start(Nothing, tab),
                      Sub(f)
                          ' The last item is selected when the dialog opens; Up, which the list leaves in view, moves it before the other.
                          up = Find(Of Infragistics.Win.Misc.UltraButton)(f, "btnUp")
                          ' The control under Up's centre must be Up itself, so the list does not
                          ' cover it.
                          under = f.GetChildAtPoint(New Point(up.Left + up.Width \ 2, up.Top + up.Height \ 2))
                          up.PerformClick()
                          Find(Of Infragistics.Win.Misc.UltraButton)(f, "btnOK").PerformClick()
                      End Sub, close:=False)
        End Using

        Assert.Same(up, under)
        Assert.Equal(DialogResult.OK, result)
        ' After Up, Amount has TabIndex 1 and InvoiceNumber 2; ItemByTabIndex(0) gives Amount, the
        ' first field in tab order.
        Assert.Equal({2, 1}, {tab.ValidationFields.ItemByIndex(0).TabIndex, amount.TabIndex})
        Assert.Equal("Amount", tab.ValidationFields.ItemByTabIndex(0).FieldName)
    End Sub

    <Fact>
    Public Sub TheScriptWizard_WritesTheSkeletonOfAnEventForTheSelectedFields()
        _invoice.CreateValidationForm(0)
        _invoice.LocalValidationForm(0).CreateDefaultLayout()
        Dim code As String = Nothing, shown As Boolean
        WhenShown(Sub() dlgValidationScriptWizard.DisplayScriptWizardDialog(Nothing, _invoice, 0),
                  Sub(f)
                      Dim events As Infragistics.Win.UltraWinEditors.UltraComboEditor = Find(Of Infragistics.Win.UltraWinEditors.UltraComboEditor)(f, "uceEventType")
                      events.Text = "AfterFieldChanged"
                      ' Setting Text does not raise SelectionChangeCommitted, so the protected
                      ' handler is invoked through reflection, as a pick from the list would.
                      GetType(ComboBox).GetMethod("OnSelectionChangeCommitted", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(events, {EventArgs.Empty})
                      Dim items As ListBox = Find(Of ListBox)(f, "lbEventItems")
                      ' Clearing first leaves Amount as the only selected item, so the skeleton
                      ' has one case.
                      items.ClearSelected()
                      items.SetSelected(items.Items.IndexOf("Amount"), True)
                      Dim box As RichTextBox = Find(Of RichTextBox)(f, "txtScriptCode")
                      code = box.Text
                      ' The code is shown whole in its frame.
                      shown = box.Parent.ClientRectangle.Contains(box.Bounds) AndAlso f.ClientRectangle.Contains(box.Parent.Bounds)
                  End Sub)

        Assert.True(shown)

        ' Carriage returns are removed from the box's text, so the comparison sees only LF line
        ' breaks.
        Assert.Equal("Private Sub ValidationForm_AfterFieldChanged(ByVal pXDoc As CASCADELib.CscXDocument, ByVal pField As CASCADELib.CscXDocField)" & vbLf &
                     vbTab & "select case pField.Name" & vbLf &
                     vbTab & vbTab & "case ""Amount""" & vbLf &
                     vbTab & vbTab & vbTab & "' handle field here" & vbLf &
                     vbTab & "End select" & vbLf &
                     "End Sub", code.Replace(vbCr, ""))
    End Sub

    <Fact>
    Public Sub TheDesigner_OpensOnTheClassDefaultLayout()
        Dim fields As String() = Nothing
        WhenShown(Sub() Call Designer().ShowValDesign(_project, _invoice, Nothing, 0),
                  Sub(f) fields = FindAll(Of DesignerPanel)(f).Single().Controls.OfType(Of ValField)().OrderBy(Function(v) v.Top).Select(Function(v) v.GetValidationField().FieldName).ToArray())
        Assert.Equal({"InvoiceNumber", "Amount"}, fields)
        ' Opening the designer marks the class's form as initialized.
        Assert.True(_invoice.LocalValidationForm(0).Initialized)
    End Sub

    ''' <summary>
    ''' The Mappings of a stored DB lookup button, opened from the property grid as the user opens them, show the
    ''' class's fields with the database column that the button maps to each; a source taken back with the cell list's
    ''' empty entry is saved unmapped on OK, also one picked and taken back within one edit.
    ''' </summary>
    <Fact>
    Public Sub TheFieldsEditor_OfADbLookupButton_ShowsItsStoredMapping_AndClearsOne()
        ' A fuzzy database with two columns, Number and Total, serves as the lookup's source.
        Dim vendors As New CscDatabase With {.Name = "Vendors", .DatabaseType = CscDatabaseType.CscLocalFUZZY, .FieldCount = 2}
        vendors.set_FieldName(0, "Number")
        vendors.set_FieldName(1, "Total")
        _project.Databases.Add(vendors)
        _invoice.CreateValidationForm(0)
        _invoice.LocalValidationForm(0).CreateDefaultLayout()
        Dim lookup As New CscValidationButton With {.Name = "Lookup", .Type = CscValidationButtonType.CscValidationButtonTypeDBLookup, .Top = 100, .Width = 120, .Height = 24,
                                                    .ConnType = CscDBLookupConnectionType.CscDBLookupConnectionFuzzydb, .DataSource = "Vendors"}
        ' The first argument is the database column and the second the field, as the expected row
        ' "Amount=Total" shows.
        lookup.AddMapping("Total", "Amount", False)
        _invoice.ValidationForm(0).ValidationTabs.ItemByIndex(0).ValidationButtons.Add(lookup)
        Dim rows As String() = Nothing
        Dim flagsHidden As Boolean
        WhenShown(Sub() Call Designer().ShowValDesign(_project, _invoice, Nothing, 0),
                  Sub(f)
                      Dim button As ValButton = FindAll(Of ValButton)(f).Single()
                      ' The click selects the button, so the property grid shows its properties.
                      Mouse(button, "Down", 2, 2)
                      Mouse(button, "Up", 2, 2)
                      Dim item As GridItem = FindAll(Of PropertyGrid)(f).Single().SelectedGridItem
                      ' The search climbs to the root grid item and then walks all its
                      ' descendants, because Mappings may sit in any category.
                      Do Until item.Parent Is Nothing
                          item = item.Parent
                      Loop
                      item = Items(item).Single(Function(i) i.PropertyDescriptor IsNot Nothing AndAlso i.PropertyDescriptor.Name = "Mappings")
                      ' The editor comes from the property descriptor, and EditValue gets the grid
                      ' item as both context and service provider, as the property grid does.
                      Dim editor = DirectCast(item.PropertyDescriptor.GetEditor(GetType(Drawing.Design.UITypeEditor)), Drawing.Design.UITypeEditor)
                      ' In the nested call, the outer handler's done flag is already set, so only
                      ' the inner action acts on the dialog.
                      WhenShown(Sub() editor.EditValue(DirectCast(item, ComponentModel.ITypeDescriptorContext), DirectCast(item, IServiceProvider), item.Value),
                                Sub(dlg)
                                    Dim grid As Infragistics.Win.UltraWinGrid.UltraGrid = Find(Of Infragistics.Win.UltraWinGrid.UltraGrid)(dlg, "MappingGrid")
                                    ' Each row is read as field name = mapped column, with an
                                    ' empty column for an unmapped field.
                                    rows = grid.Rows.Cast(Of Infragistics.Win.UltraWinGrid.UltraGridRow)().Select(Function(r) r.Cells(0).Text & "=" & r.Cells(1).Text).ToArray()
                                    ' A fuzzy database's lookup offers no immediate search.
                                    flagsHidden = grid.DisplayLayout.Bands(0).Columns(2).Hidden
                                    ' The user picks a source for InvoiceNumber and takes it back in the same edit, then takes Amount's
                                    ' source back, each with the cell list's empty entry; OK saves both unmapped.
                                    Dim pick As Action(Of String) = Sub(source)
                                                                        ' While a cell is in edit mode, its drop-down list
                                                                        ' is the only ComboBox in the grid.
                                                                        Dim list As ComboBox = FindAll(Of ComboBox)(grid).Single()
                                                                        list.DroppedDown = True
                                                                        list.SelectedIndex = list.Items.IndexOf(source)
                                                                        list.DroppedDown = False
                                                                    End Sub
                                    grid.Rows(0).Cells(1).Activate()
                                    grid.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
                                    pick("Number")
                                    ' The empty entry takes the source back; here it undoes Number
                                    ' within the same edit.
                                    pick("")
                                    grid.Rows(1).Cells(1).Activate()
                                    grid.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
                                    pick("")
                                    ' The click on OK ends the cell's edit.
                                    grid.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExitEditMode, False, False)
                                    Find(Of Button)(dlg, "OK_Button").PerformClick()
                                End Sub, close:=False)
                  End Sub)

        Assert.Equal({"InvoiceNumber=", "Amount=Total"}, rows)
        Assert.True(flagsHidden)
        ' No mapping is left: Amount's mapping was removed, and Number was never kept.
        Assert.Equal(0, lookup.MappingCount())
    End Sub

    ''' <summary>
    ''' The ColumnHeaders of a stored DB lookup button, opened from the property grid as the user opens them, show the
    ''' database's columns with their stored display names; a name typed for a column is kept on OK, in the property,
    ''' on the button and in the saved project; one typed and cancelled is not.
    ''' </summary>
    <Fact>
    Public Sub TheColumnHeadersEditor_OfADbLookupButton_KeepsADisplayNameTypedForAColumn()
        Dim vendors As New CscDatabase With {.Name = "Vendors", .DatabaseType = CscDatabaseType.CscLocalFUZZY, .FieldCount = 2}
        vendors.set_FieldName(0, "Number")
        vendors.set_FieldName(1, "Total")
        _project.Databases.Add(vendors)
        _invoice.CreateValidationForm(0)
        _invoice.LocalValidationForm(0).CreateDefaultLayout()
        Dim lookup As New CscValidationButton With {.Name = "Lookup", .Type = CscValidationButtonType.CscValidationButtonTypeDBLookup, .Top = 100, .Width = 120, .Height = 24,
                                                    .ConnType = CscDBLookupConnectionType.CscDBLookupConnectionFuzzydb, .DataSource = "Vendors"}
        ' Only Total gets a stored display name, so Number starts empty.
        lookup.AddColumnHeader("Total", "Amount due", New CscLocalizations())
        _invoice.ValidationForm(0).ValidationTabs.ItemByIndex(0).ValidationButtons.Add(lookup)
        Dim rows As String() = Nothing, shown As String = Nothing
        WhenShown(Sub() Call Designer().ShowValDesign(_project, _invoice, Nothing, 0),
                  Sub(f)
                      Dim button As ValButton = FindAll(Of ValButton)(f).Single()
                      Mouse(button, "Down", 2, 2)
                      Mouse(button, "Up", 2, 2)
                      Dim item As GridItem = FindAll(Of PropertyGrid)(f).Single().SelectedGridItem
                      Do Until item.Parent Is Nothing
                          item = item.Parent
                      Loop
                      item = Items(item).Single(Function(i) i.PropertyDescriptor IsNot Nothing AndAlso i.PropertyDescriptor.Name = "ColumnHeaders")
                      Dim editor = DirectCast(item.PropertyDescriptor.GetEditor(GetType(Drawing.Design.UITypeEditor)), Drawing.Design.UITypeEditor)
                      WhenShown(Sub() editor.EditValue(DirectCast(item, ComponentModel.ITypeDescriptorContext), DirectCast(item, IServiceProvider), item.Value),
                                Sub(dlg)
                                    Dim grid As Infragistics.Win.UltraWinGrid.UltraGrid = Find(Of Infragistics.Win.UltraWinGrid.UltraGrid)(dlg, "Grid")
                                    rows = grid.Rows.Cast(Of Infragistics.Win.UltraWinGrid.UltraGridRow)().Select(Function(r) r.Cells(0).Text & "=" & r.Cells(1).Text).ToArray()
                                    ' The user types a display name for Number; the click on OK ends the cell's edit.
                                    grid.Rows(0).Cells(1).Activate()
                                    grid.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
                                    ' The name is typed straight into the cell's editing control.
                                    DirectCast(grid.Controls(0), DataGridView).EditingControl.Text = "Vendor no."
                                    Find(Of Infragistics.Win.Misc.UltraButton)(dlg, "btnOk").PerformClick()
                                End Sub, close:=False)
                      ' Opened again, a name typed for Total and Cancel, whose question is answered with OK, keep the old one.
                      WhenShown(Sub() editor.EditValue(DirectCast(item, ComponentModel.ITypeDescriptorContext), DirectCast(item, IServiceProvider), item.Value),
                                Sub(dlg)
                                    Dim grid As Infragistics.Win.UltraWinGrid.UltraGrid = Find(Of Infragistics.Win.UltraWinGrid.UltraGrid)(dlg, "Grid")
                                    grid.Rows(1).Cells(1).Activate()
                                    grid.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
                                    DirectCast(grid.Controls(0), DataGridView).EditingControl.Text = "Sum"
                                    ' Cancel raises a question of its own, a third nested dialog,
                                    ' answered by clicking its OK button.
                                    WhenShown(Sub() Find(Of Infragistics.Win.Misc.UltraButton)(dlg, "btnCancel").PerformClick(),
                                              Sub(question) FindAll(Of Button)(question).Single(Function(b) b.Text = "OK").PerformClick(), close:=False)
                                End Sub, close:=False)
                      ' The headers are read from the LookupSettings behind the grid item, where
                      ' the first OK stored the new name.
                      Dim headers As ColumnHeaders = DirectCast(DirectCast(item, ComponentModel.ITypeDescriptorContext).Instance, LookupSettings).ColumnHeaders
                      shown = headers.ColumnHeaders("Number").DisplayName & "|" & headers.ColumnHeaders("Total").DisplayName
                  End Sub)

        Assert.Equal({"Number=", "Total=Amount due"}, rows)
        Assert.Equal("Vendor no.|Amount due", shown)
        Dim reloaded As New CscProjectClass()
        reloaded.LoadFromString(_project.SaveToString())
        Dim saved As CscValidationButton = reloaded.get_ClassByName("Invoice").ValidationForm(0).ValidationTabs.ItemByIndex(0).ValidationButtons.ItemByIndex(0)
        ' The saved project must hold the typed name for Number and keep the old one for Total.
        Assert.Equal({"Vendor no.", "Amount due"}, {saved.GetColHeaderDisplayName("Number"), saved.GetColHeaderDisplayName("Total")})
    End Sub

    ''' <summary>The translations of a button's text, opened from the property grid and cancelled, give the text back.</summary>
    <Fact>
    Public Sub TheTranslationsOfAButtonText_Cancelled_GiveTheTextBack()
        _invoice.CreateValidationForm(0)
        _invoice.LocalValidationForm(0).CreateDefaultLayout()
        _invoice.ValidationForm(0).ValidationTabs.ItemByIndex(0).ValidationButtons.Add(New CscValidationButton With {.Name = "Check", .Text = "Check", .Top = 100, .Width = 120, .Height = 24})
        Dim edited As Object = Nothing
        WhenShown(Sub() Call Designer().ShowValDesign(_project, _invoice, Nothing, 0),
                  Sub(f)
                      Dim button As ValButton = FindAll(Of ValButton)(f).Single()
                      Mouse(button, "Down", 2, 2)
                      Mouse(button, "Up", 2, 2)
                      Dim item As GridItem = FindAll(Of PropertyGrid)(f).Single().SelectedGridItem
                      Do Until item.Parent Is Nothing
                          item = item.Parent
                      Loop
                      item = Items(item).Single(Function(i) i.PropertyDescriptor IsNot Nothing AndAlso i.PropertyDescriptor.Name = "Text")
                      Dim editor = DirectCast(item.PropertyDescriptor.GetEditor(GetType(Drawing.Design.UITypeEditor)), Drawing.Design.UITypeEditor)
                      WhenShown(Sub() edited = editor.EditValue(DirectCast(item, ComponentModel.ITypeDescriptorContext), DirectCast(item, IServiceProvider), item.Value),
                                Sub(dlg) Find(Of Infragistics.Win.Misc.UltraButton)(dlg, "btnCancel").PerformClick(), close:=False)
                  End Sub)

        ' Cancelled, the editor returns the value it was given.
        Assert.Equal("Check", edited)
    End Sub

    Private Shared Function Items(ByVal item As GridItem) As IEnumerable(Of GridItem)
        ' The walk is depth-first: each item comes before its descendants.
        Return item.GridItems.Cast(Of GridItem)().SelectMany(Function(i) {i}.Concat(Items(i)))
    End Function

    <Fact>
    Public Sub TheFolderDesigner_OpensOnTheFolderDefaultLayout()
        ' Level 0 is the top folder of the project.
        Dim folder As CscFolderDef = _project.get_FolderByLevel(0)
        Dim customer As New CscFolderFieldDefClass()
        customer.Name = "Customer"
        folder.FolderFields.Add(customer)
        Dim fields As String() = Nothing
        WhenShown(Sub() Call New frmFolderValidationDesign().Start(_project, folder),
                  Sub(f) fields = FindAll(Of ValField)(f).Select(Function(v) v.GetValidationField().FieldName).ToArray())
        Assert.Equal({"Customer"}, fields)
        ' Opening the folder designer creates the folder's local validation panel.
        Assert.NotNull(folder.LocalFolderValidationPanel)
    End Sub

End Class
