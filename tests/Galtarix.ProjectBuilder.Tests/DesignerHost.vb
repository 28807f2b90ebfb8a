Imports Galtarix.ProjectBuilder

' What the designer's start and windows need in a test: the folder of the program (the product assembly beside it),
' its registry licence, and the user's hand on the message boxes and dialogs it shows under Xvfb.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Friend Module DesignerHost

    Friend ReadOnly Folder As String = IO.Path.GetDirectoryName(GetType(clsAppStarter).Assembly.Location)

    Friend Const LicenceKey As String = "SOFTWARE\Galtarix\Transformation\4.0\Licensing"

    ''' <summary>No licence in the registry.</summary>
    Friend Sub ClearLicence()
        Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree(LicenceKey, False)
        Microsoft.Win32.Registry.LocalMachine.DeleteSubKeyTree(LicenceKey, False)
    End Sub

    ''' <summary>The product object, as the start makes it from the product assembly beside the program.</summary>
    Friend Function Product() As Galtarix.OEM.IOEM_ProjectBuilder
        Dim oem As Galtarix.OEM.IOEM_ProjectBuilder = New Galtarix.OEM.OEMInfo().InitProjectBuilderResources(Folder)
        modMain.m_IOEM = oem
        Galtarix.Locator.modInfo.REG_ROOT = modMain.ROOT_KEY
        Galtarix.Locator.modInfo.HKLM_REG_KEY_LANGUAGES = modMain.ROOT_KEY & "\Languages"
        Galtarix.Locator.modInfo.REG_SEC_SETTINGS = "Settings"
        Return oem
    End Function

    ''' <summary>
    ''' Runs an action and answers each message box or dialog it shows in turn (with a DialogResult, or by an
    ''' Action(Of Form) that fills and finishes it as the user does); gives the message boxes' texts and, for the other
    ''' dialogs, their type names.
    ''' </summary>
    Friend Function Answering(ByVal action As Action, ParamArray ByVal answers As Object()) As List(Of String)
        Dim texts As New List(Of String)
        Dim handled As New List(Of Form)
        Dim onIdle As EventHandler =
            Sub(sender, e)
                Dim shown As Form = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Visible AndAlso f.Modal AndAlso Not handled.Contains(f))
                If shown Is Nothing Then Return
                handled.Add(shown)
                Dim text = shown.GetType().GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
                If text IsNot Nothing Then
                    texts.Add(CStr(text.GetValue(shown)))
                ElseIf shown.GetType().Name = "dlgErrorMessage" Then
                    ' The program's error dialog: its message and details, as its label and text box show them.
                    texts.Add("dlgErrorMessage: " & String.Join(" ", TextsOf(shown)))
                Else
                    texts.Add(shown.GetType().Name)
                End If
                Dim answer As Object = If(handled.Count <= answers.Length, answers(handled.Count - 1), DialogResult.Cancel)
                If TypeOf answer Is Action(Of Form) Then
                    DirectCast(answer, Action(Of Form))(shown)
                Else
                    shown.DialogResult = CType(answer, DialogResult)
                End If
            End Sub
        AddHandler Application.Idle, onIdle
        Try
            action()
        Finally
            RemoveHandler Application.Idle, onIdle
        End Try
        Return texts
    End Function

    ''' <summary>A tool of a toolbars manager, clicked as the user does (on a toolbar, a menu or a popup).</summary>
    Friend Sub ClickToolOf(ByVal tools As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager, ByVal key As String)
        GetType(Infragistics.Win.UltraWinToolbars.UltraToolbarsManager).GetMethod("OnToolClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic) _
            .Invoke(tools, {tools.Tools(key)})
    End Sub

    ''' <summary>The answer to a file dialog (Mono's): the file name typed in its name box, then Open or Save clicked.</summary>
    Friend Function ChooseFile(ByVal fileDialog As FileDialog, ByVal fileName As String) As Action(Of Form)
        Return Sub(dialog)
                   Dim flags = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic
                   CType(GetType(FileDialog).GetField("fileNameComboBox", flags).GetValue(fileDialog), ComboBox).Text = fileName
                   CType(GetType(FileDialog).GetField("openSaveButton", flags).GetValue(fileDialog), Button).PerformClick()
               End Sub
    End Function

    Private Function TextsOf(ByVal parent As Control) As IEnumerable(Of String)
        Return parent.Controls.Cast(Of Control)().SelectMany(
            Function(c) If(TypeOf c Is Label OrElse TypeOf c Is TextBox, {c.Text}, TextsOf(c)))
    End Function

End Module
