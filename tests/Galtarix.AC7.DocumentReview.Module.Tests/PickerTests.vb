Imports Galtarix.AC7.DocumentReview.Module
Imports Galtarix.Capture.BatchData
Imports Galtarix.Capture.BatchDef

''' <summary>
''' Over the capture host's installation of the tests, a batch of the batch class Mail, which has the folder classes
''' Customer and Supplier and the form types Letter and Invoice Form, opened for document review.
''' </summary>
<Collection("Capture host")>
Public Class PickerTests

    Private Shared _setup As ACSetup

    Private ReadOnly _host As CaptureInstallation

    Public Sub New(host As CaptureInstallation)
        _host = host
    End Sub

    ''' <summary>The setup of the open batch, as 085 reads it for the batch (the host is read once a process).</summary>
    Private Function BatchSetup() As ACSetup
        If _setup Is Nothing Then
            File.WriteAllText(Path.Combine(_host.ServerPath, "BatchClasses", "Mail.xml"),
                "<AscentCaptureSetup><BatchClasses><BatchClass Name='Mail'><BatchModules><BatchModule ModuleID='LCI.DocumentReview'/>" &
                "</BatchModules></BatchClass></BatchClasses><DocumentClasses><DocumentClass Name='Correspondence'><IndexFieldDefinitions/>" &
                "<FormTypes><FormType Name='Letter' FixedPageCount='0' SamplePageCount='1'/><FormType Name='Invoice Form' FixedPageCount='0' SamplePageCount='1'/>" &
                "</FormTypes></DocumentClass></DocumentClasses><FolderClasses><FolderClass Name='Customer'><IndexFieldDefinitions/></FolderClass>" &
                "<FolderClass Name='Supplier'><IndexFieldDefinitions/></FolderClass></FolderClasses></AscentCaptureSetup>")
            Galtarix.Capture.SDK.CaptureHost.CreateBatch("Mail", "Monday", "Letter")
            Dim manager As New ACBatchManager("LCI.DocumentReview", "Tests", "1.0")
            manager.LoginToRuntimeSession(False, "", "")
            Assert.True(manager.BatchOpenNext())
            _setup = New ACSetup(CType(manager.ActiveBatch, Global.ACDB.Batch))
        End If
        Return _setup
    End Function

    Private Shared Function Tree(dialog As Form) As TreeView
        Return DialogDriver.Find(Of TreeView)(dialog, If(TypeOf dialog Is dlgSelectFolderClass, "trvFolderClasses", "trvFormTypes"))
    End Function

    ''' <summary>
    ''' The picker lists the batch's folder classes with the given one selected, or the first where none is given, and
    ''' gives the selected one on OK. (Mono destroys the dialog's window when it closes, and its tree then gives the node
    ''' selected before it was shown, so the tests keep the one the picker makes.)
    ''' </summary>
    <Fact>
    Public Sub PickingAFolderClass_ListsTheBatchsClassesAndGivesTheGivenOneOrTheFirst()
        Dim canceled As Boolean = True
        Dim listed As String() = Nothing

        Dim given As String = DialogDriver.WhenShown(
            Function() New dlgSelectFolderClass().SelectFolderClass(BatchSetup(), canceled, Nothing, "Supplier"),
            Sub(dialog)
                listed = Tree(dialog).Nodes.Cast(Of TreeNode)().Select(Function(node) node.Text).ToArray()
                dialog.DialogResult = DialogResult.OK
            End Sub)
        Dim first As String = DialogDriver.WhenShown(
            Function() New dlgSelectFolderClass().SelectFolderClass(BatchSetup(), canceled, Nothing),
            Sub(dialog) dialog.DialogResult = DialogResult.OK)

        Assert.Equal({"Customer", "Supplier"}, listed)
        Assert.Equal("Supplier", given)
        Assert.Equal("Customer", first)
        Assert.False(canceled)
    End Sub

    <Fact>
    Public Sub CancellingTheFolderClassPicker_GivesNoClass()
        Dim canceled As Boolean = False

        Dim picked As String = DialogDriver.WhenShown(
            Function() New dlgSelectFolderClass().SelectFolderClass(BatchSetup(), canceled, Nothing),
            Sub(dialog) dialog.DialogResult = DialogResult.Cancel)

        Assert.True(canceled)
        Assert.Equal("", picked)
    End Sub

    ''' <summary>The form types of all document classes follow the "none" entry; the first is offered where none is given.</summary>
    <Fact>
    Public Sub PickingAFormType_ListsThemAfterNoneAndGivesTheGivenOneOrTheFirst()
        Dim canceled As Boolean = True
        Dim listed As String() = Nothing

        Dim first As String = DialogDriver.WhenShown(
            Function() New dlgSelectFormType().SelectFormType(BatchSetup(), canceled, Nothing),
            Sub(dialog)
                listed = Tree(dialog).Nodes.Cast(Of TreeNode)().Select(Function(node) node.Text).ToArray()
                dialog.DialogResult = DialogResult.OK
            End Sub)
        Dim given As String = DialogDriver.WhenShown(
            Function() New dlgSelectFormType().SelectFormType(BatchSetup(), canceled, Nothing, "Invoice Form"),
            Sub(dialog) dialog.DialogResult = DialogResult.OK)

        Assert.Equal({"<None>", "Letter", "Invoice Form"}, listed)
        Assert.Equal("Letter", first)
        Assert.Equal("Invoice Form", given)
        Assert.False(canceled)
    End Sub

    ''' <summary>A name that matches no class of the batch leaves nothing selected: OK then gives no choice, as Cancel does.</summary>
    <Fact>
    Public Sub PickersGivenANameThatMatchesNone_GiveNoChoiceOnOK()
        Dim folderCanceled As Boolean = False
        Dim formCanceled As Boolean = False

        Dim folder As String = DialogDriver.WhenShown(
            Function() New dlgSelectFolderClass().SelectFolderClass(BatchSetup(), folderCanceled, Nothing, "Archive"),
            Sub(dialog) dialog.DialogResult = DialogResult.OK)
        Dim form As String = DialogDriver.WhenShown(
            Function() New dlgSelectFormType().SelectFormType(BatchSetup(), formCanceled, Nothing, "Receipt"),
            Sub(dialog) dialog.DialogResult = DialogResult.OK)

        Assert.True(folderCanceled)
        Assert.Equal("", folder)
        Assert.True(formCanceled)
        Assert.Null(form)
    End Sub

End Class
