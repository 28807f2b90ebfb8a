Imports Galtarix.Cascade.Project
Imports Galtarix.ProjectBuilder

' The templates of an invoice project in frmMain's explorer bar: added and renamed from the menus that a right click on
' the bar opens, their names typed in the bar; chosen by a click.
Public Class TemplateBarTests

    Private Const Hidden As Reflection.BindingFlags = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic

    Private Shared Function Parts(ByVal parent As Control) As IEnumerable(Of Control)
        Return parent.Controls.Cast(Of Control)().SelectMany(Function(c) {c}.Concat(Parts(c)))
    End Function

    ''' <summary>A right click on a part of the bar (its button or link of the caption given).</summary>
    Private Shared Sub RightClick(ByVal window As frmMain, ByVal caption As String)
        Dim part As Control = Parts(window.UltraExplorerBar1).Single(Function(c) c.Visible AndAlso c.Text = caption)
        GetType(Control).GetMethod("OnMouseDown", Hidden).Invoke(part, {New MouseEventArgs(MouseButtons.Right, 1, 4, 4, 0)})
    End Sub

    ''' <summary>The name typed in the bar's caption editor, then Enter.</summary>
    Private Shared Sub TypeName(ByVal window As frmMain, ByVal name As String)
        Dim editor As TextBox = window.UltraExplorerBar1.Controls.OfType(Of TextBox)().Single()
        editor.Text = name
        GetType(Control).GetMethod("OnKeyDown", Hidden).Invoke(editor, {New KeyEventArgs(Keys.Enter)})
    End Sub

    ''' <summary>The main window of a new invoice project (its base class Invoice) with these templates.</summary>
    Private Shared Function InvoiceProjectWindow(ByVal folder As String, ParamArray ByVal templates As String()) As frmMain
        Product()
        IO.Directory.CreateDirectory(folder)
        Dim project As CscProject = New CscProjectClass()
        project.AddClass("Invoice", "")
        For Each template As String In templates
            project.AddClass(template, "Invoice")
        Next
        project.IsInvoiceProject = True
        Dim file As String = IO.Path.Combine(folder, "Invoices.fpr")
        project.Save(file)
        Dim window As New frmMain()
        window.ProjectFilename = file.Replace("/", "\")
        Return window
    End Function

    Private Shared Sub CloseInvoiceProject(ByVal window As frmMain, ByVal folder As String)
        MainWindowTests.CloseMainWindow(window, DialogResult.No, DialogResult.No)
        IO.Directory.Delete(folder, True)
        ' The designer starts in the mode of its last project (invoice here): the other tests start without a project.
        Galtarix.Shared.Registry.Instance.SaveUserSettings(modMain.ROOT_KEY, "Settings", "ApplicationMode", "0")
    End Sub

    <Fact>
    Public Sub ATemplateAddedAndRenamedFromTheExplorerBar_MakesAndRenamesItsClass()
        Dim folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "Galtarix.ProjectBuilder.Tests-" & Guid.NewGuid().ToString("N"))
        Dim window As frmMain = InvoiceProjectWindow(folder)
        Try
            MainWindowTests.NothingShown(MainWindowTests.OpenMainWindow(window))
            Dim opened As frmMain = window
            Dim popups As New List(Of String)
            AddHandler window.utmMain.BeforeToolDropdown, Sub(sender, e) popups.Add(e.Tool.Key)

            ' The Templates group's button right clicked: Add Template, the name typed.
            MainWindowTests.NothingShown(Answering(
                Sub()
                    RightClick(opened, opened.UltraExplorerBar1.Groups("Templates").Text)
                    ClickToolOf(opened.utmMain, "Add Template")
                    TypeName(opened, "Acme")
                End Sub))
            Assert.Equal({"ctxNewTemplate"}, popups)
            Assert.Equal("Acme", window.Project.BaseClasses(1).SubClasses(1).Name)

            ' The template right clicked: Rename Template, the new name typed (the designer saves the project for it).
            Dim shown = Answering(
                Sub()
                    RightClick(opened, "Acme")
                    ClickToolOf(opened.utmMain, "Rename Template")
                    TypeName(opened, "Acme Corp")
                End Sub, DialogResult.OK)
            Assert.Equal(1, shown.Count)
            Assert.Equal({"ctxNewTemplate", "Templates"}, popups)
            Assert.Equal("Acme Corp", window.Project.BaseClasses(1).SubClasses(1).Name)
            Assert.Equal("Acme Corp", window.UltraExplorerBar1.Groups("Templates").Items(0).Key)
        Finally
            CloseInvoiceProject(window, folder)
        End Try
    End Sub

    ''' <summary>A left click on a template's link checks it, unchecks the template checked before and selects its class.</summary>
    <Fact>
    Public Sub ATemplateClicked_IsTheOneCheckedAndItsClassSelected()
        Dim folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "Galtarix.ProjectBuilder.Tests-" & Guid.NewGuid().ToString("N"))
        Dim window As frmMain = InvoiceProjectWindow(folder, "Reminder", "CreditNote")
        Try
            MainWindowTests.NothingShown(MainWindowTests.OpenMainWindow(window))
            Dim templates = window.UltraExplorerBar1.Groups("Templates")
            Parts(window.UltraExplorerBar1).OfType(Of Button)().Single(Function(b) b.Text = templates.Text).PerformClick()
            Assert.Equal("Reminder", window.GetSelectedClass().Name)
            Dim link As Control = Parts(window.UltraExplorerBar1).Single(Function(c) c.Visible AndAlso c.Text = "CreditNote")
            GetType(Control).GetMethod("OnMouseDown", Hidden).Invoke(link, {New MouseEventArgs(MouseButtons.Left, 1, 4, 4, 0)})
            GetType(Control).GetMethod("OnMouseUp", Hidden).Invoke(link, {New MouseEventArgs(MouseButtons.Left, 1, 4, 4, 0)})
            Assert.Equal({"CreditNote"}, templates.Items.Where(Function(item) item.Checked).Select(Function(item) item.Key).ToArray())
            Assert.Equal("CreditNote", window.GetSelectedClass().Name)
        Finally
            CloseInvoiceProject(window, folder)
        End Try
    End Sub

End Class
