' Tests shared menu and dialog helpers: accelerator keys for toolbar menus, tooltip wrapping,
' conflict lists saved as XML and moved with a document, the language and country dialogs, a
' most-recently-used combo, a "not again" dialog and web help for a missing page. Every test that
' touches the registry uses _key, a GUID-named subkey, which Dispose removes from both CurrentUser
' and LocalMachine after each test. Dialogs are driven through WhenShown, which gives each action
' the next form shown and cancels any form that no action expects.
Imports System.Globalization
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinToolbars
Imports Galtarix.Shared

Public Class MenuAndDialogTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit creates a new instance for each test, so each test gets its own key and leaves no
    ''' values behind for the next.
    ''' </summary>
    Private ReadOnly _key As String = "SOFTWARE\Galtarix\Tests\" & Guid.NewGuid().ToString("N")

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Passing False means no exception is raised when a test never created the subkey.
        Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree(_key, False)
        Microsoft.Win32.Registry.LocalMachine.DeleteSubKeyTree(_key, False)
    End Sub

    Private Shared Function Tool(ByVal caption As String) As PopupMenuTool
        Dim menu As New PopupMenuTool(caption)
        ' The caption is set in SharedProps; the assertion reads InstanceProps.Caption, where the
        ' accelerators end up.
        menu.SharedProps.Caption = caption
        Return menu
    End Function

    <Fact>
    Public Sub MenusGetDistinctAcceleratorKeys()
        Dim utm As New UltraToolbarsManager()
        Dim toolbar As New UltraToolbar("Main")
        Dim tools As ToolBase() = {Tool("&File"), Tool("Fill"), Tool("Print && Save"), Tool("F")}
        toolbar.Tools.AddRange(tools)
        utm.Toolbars.AddRange({toolbar})

        ' It is called a second time to show that a repeat run leaves the assigned accelerators as
        ' they are: the expected captions must still hold.
        DefineAcceleratorKeys(utm, _key)
        DefineAcceleratorKeys(utm, _key)

        ' Worked example: "&File" keeps F; "Fill" cannot take F, so it gets i; in "Print && Save"
        ' the doubled ampersand is a literal, so P is marked; "F" has no other letter and gets F
        ' even though File already holds it.
        Assert.Equal({"&File", "F&ill", "&Print && Save", "&F"}, tools.Select(Function(t) t.InstanceProps.Caption).ToArray())
    End Sub

    <Fact>
    Public Sub TooltipTextIsWrappedAfterAboutSeventyCharacters()
        Dim zoom As PopupMenuTool = Tool("Zoom")

        ' "[br]" marks a forced line break; the ten seven-letter words joined by spaces make a
        ' 79-character run that has to wrap.
        SetTooltip(zoom, "Zoom", "Zooms in.[br]" & String.Join(" ", Enumerable.Repeat("abcdefg", 10)))

        Assert.Equal("Zoom", zoom.SharedProps.ToolTipTitle)
        ' "[br]" becomes " <br/>". Eight words with their spaces take 64 characters and the ninth
        ' brings the line to 71, so the break comes before the tenth word, which keeps its
        ' trailing space.
        Assert.Equal("Zooms in. <br/>" & String.Concat(Enumerable.Repeat("abcdefg ", 8)) & "abcdefg<br/>abcdefg ", zoom.SharedProps.ToolTipTextFormatted)
    End Sub

    <Fact>
    Public Sub ConflictsAreSavedAndReadWithTheirKind()
        Dim conflicts As New KBConflictList()
        ' FileName1 is given with folders, but only the bare file name is read back.
        Dim vendor As New KBConflict With {.Id = "7", .Type = ConflictType.VendorFields, .FileName1 = IO.Path.Combine("Training", "Invoices", "a.xdc"), .Subfolder1 = "Invoices"}
        vendor.Fields.Add(New KBConflictField With {.Name = "Total"})
        conflicts.Add(vendor)
        Dim xml As String = Nothing

        ' SaveToString fills xml through its argument instead of returning the text.
        conflicts.SaveToString(xml)
        Dim read As KBConflict = KBConflictList.LoadFromString(xml).GetConflict("7")

        Assert.Contains("<Type>VendorFields</Type>", xml)
        Assert.Equal(ConflictType.VendorFields, read.Type)
        Assert.Equal("a.xdc", read.FileName1)
        Assert.True(read.FieldExists("Total"))
        ' An unknown id gives Nothing instead of an exception.
        Assert.Null(KBConflictList.LoadFromString(xml).GetConflict("8"))
    End Sub

    <Fact>
    Public Sub AMovedDocumentsConflictsNameItsNewSubfolder()
        Dim training As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N"), "Training")
        ' Only the New folder is created and Old never exists; the conflict file is saved beside
        ' the destination, and the test checks only that the move updates its Subfolder1.
        IO.Directory.CreateDirectory(IO.Path.Combine(training, "New"))
        Dim conflicts As New KBConflictList()
        conflicts.Add(New KBConflict With {.Id = "7", .FileName1 = "a.xdc", .Subfolder1 = "Old"})
        conflicts.Save(IO.Path.Combine(training, "New", "a.conflict.xml"))

        Try
            KBConflictList.MoveFile(IO.Path.Combine(training, "Old", "a.xdc"), IO.Path.Combine(training, "New", "a.xdc"))

            Assert.Equal("New", KBConflictList.Load(IO.Path.Combine(training, "New", "a.conflict.xml")).GetConflict("7").Subfolder1)
        Finally
            ' This deletes the GUID folder above Training, and with it everything the test
            ' created.
            IO.Directory.Delete(IO.Path.GetDirectoryName(training), True)
        End Try
    End Sub

    <Fact>
    Public Sub ChosenLanguageIsStoredAfterConfirmation()
        ' In this LocalMachine subkey each value name is a culture and its data is that culture's
        ' display name; fr-FR is given empty data.
        Using languages As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.CreateSubKey(_key)
            languages.SetValue("de-DE", "Deutsch (Deutschland)")
            languages.SetValue("fr-FR", "")
        End Using
        Dim offered As String() = Nothing

        WhenShown(
            Function()
                Using dlg As New dlgSelectLanguage()
                    dlg.DisplayLanguageDialog(Nothing, _key, _key, "Validation")
                End Using
                Return True
            End Function,
            Sub(dlg)
                Dim combo As UltraComboEditor = Find(Of UltraComboEditor)(dlg, "cmbInstalledLanguages")
                offered = combo.Items.Select(Function(i) i.DisplayText).ToArray()
                combo.SelectedItem = combo.Items.First(Function(i) i.DisplayText = "Deutsch (Deutschland)")
                Find(Of Button)(dlg, "btnOK").PerformClick()
            End Sub,
            Sub(question) question.DialogResult = DialogResult.OK)

        ' The offered entries are "Default", the display name for de-DE and, because its display
        ' name is empty, the bare culture name fr-FR; they are sorted because the order is not
        ' under test.
        Assert.Equal({"Default", "Deutsch (Deutschland)", "fr-FR"}, offered.OrderBy(Function(s) s).ToArray())
        ' The second action confirms the follow-up question with OK; only after that is de-DE read
        ' back as the active language.
        Assert.Equal("de-DE", Culture.GetActiveLanguage(_key))
    End Sub

    <Fact>
    Public Sub CountryIsChosenFromTheRegionsNotExcluded()
        Dim germany As New RegionInfo("de-DE"), france As New RegionInfo("fr-FR")
        Dim offersFrance As Boolean = True

        ' Start takes the GeoIds to leave out, here France's, and returns the GeoId of the region
        ' picked.
        Dim geoId As Integer = WhenShown(
            Function() New frmCountrySelect().Start(New ArrayList({france.GeoId})),
            Sub(dlg)
                Dim combo As UltraComboEditor = Find(Of UltraComboEditor)(dlg, "UltraComboEditor1")
                offersFrance = combo.Items.Any(Function(i) i.DisplayText = france.DisplayName)
                combo.SelectedItem = combo.Items.First(Function(i) i.DisplayText = germany.DisplayName)
                Find(Of Button)(dlg, "btnOK").PerformClick()
            End Sub)

        Assert.Equal(germany.GeoId, geoId)
        Assert.False(offersFrance)
    End Sub

    <Fact>
    Public Sub CountryIsTakenWithEnterInTheList()
        Dim germany As New RegionInfo("de-DE")

        Dim geoId As Integer = WhenShown(
            Function() New frmCountrySelect().Start(New ArrayList()),
            Sub(dlg)
                Dim combo As UltraComboEditor = Find(Of UltraComboEditor)(dlg, "UltraComboEditor1")
                combo.SelectedItem = combo.Items.First(Function(i) i.DisplayText = germany.DisplayName)
                ' OnKeyPress is protected, so it is invoked through reflection; Enter alone takes
                ' the selected country, with no OK click.
                GetType(Control).GetMethod("OnKeyPress", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(combo, {New KeyPressEventArgs(ChrW(Keys.Enter))})
            End Sub)

        Assert.Equal(germany.GeoId, geoId)
    End Sub

    <Fact>
    Public Sub RecentEntriesStayWhenTheCapacityShrinks()
        Using mru As New ComboMRU()
            For Each entry In {"a", "b", "c", "d"}
                ' Each Text assignment adds an entry, newest first, giving d, c, b, a.
                mru.Text = entry
            Next
            ' Shrinking to 2 and then adding e leaves e, d: the newest entries stay and the oldest
            ' are dropped.
            mru.Capacity = 2
            mru.Text = "e"
            Assert.Equal({"e", "d"}, mru.ValueList.ValueListItems.Cast(Of Infragistics.Win.ValueListItem)().Select(Function(i) i.DisplayText).ToArray())
        End Using
    End Sub

    <Fact>
    Public Sub NotAgainIsTakenOnlyWithOK()
        Dim notAgain As Boolean
        Dim shownText As String = Nothing

        ' notAgain is passed by reference and receives the checkbox state once OK is clicked.
        Dim result As DialogResult = WhenShown(
            Function() New dlgNotAgain().ShowNotAgain(Nothing, "Rotate", "The pages are rotated.", notAgain),
            Sub(dlg)
                shownText = dlg.Text & "|" & Find(Of TextBox)(dlg, "txtMsg").Text
                Find(Of CheckBox)(dlg, "chkNotAgain").Checked = True
                Find(Of Button)(dlg, "btnOK").PerformClick()
            End Sub)

        Assert.Equal(DialogResult.OK, result)
        Assert.True(notAgain)
        Assert.Equal("Rotate|The pages are rotated.", shownText)
    End Sub

    <Fact>
    Public Sub MissingWebHelpPageIsReported()
        Using key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.CreateSubKey(_key)
            key.SetValue("HelpRootPath", IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N")))
        End Using
        ' The help root read from _key points to a GUID folder that does not exist, so the
        ' requested page is missing.
        InitAppInfo("Project Builder", _key, "HelpRootPath")
        Dim captions As New List(Of String)

        WhenShown(
            Function()
                ShowWebHelp(12, "ProjectBuilder", RegHelpKey, RegHelpValueName, AppTitle)
                Return True
            End Function,
            Sub(question)
                ' The first form is the report titled with the application title, declined with
                ' No. Any later form is recorded and cancelled, so the single caption proves only
                ' one form appeared.
                captions.Add(question.Text)
                question.DialogResult = DialogResult.No
            End Sub,
            Sub(unexpected)
                captions.Add(unexpected.Text)
                unexpected.DialogResult = DialogResult.Cancel
            End Sub)

        Assert.Equal({"Project Builder"}, captions)
    End Sub

End Class
