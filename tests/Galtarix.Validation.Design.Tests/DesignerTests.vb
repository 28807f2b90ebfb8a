Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports Galtarix.OEM

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class DesignerTests

    Private ReadOnly _project As New CscProjectClass()
    Private ReadOnly _invoice As CscClass

    Public Sub New()
        ' As the project builder starts the designer: its OEM resources (from the test's folder).
        modMain.Init(New OEMInfo().InitProjectBuilderResources(IO.Path.GetDirectoryName(GetType(DesignerTests).Assembly.Location)), "")
        _invoice = _project.AddClass("Invoice", "")
        _invoice.Fields.AddByName("InvoiceNumber", CscExtractionFieldType.CscFieldTypeSimpleField, Nothing)
        _invoice.Fields.AddByName("Amount", CscExtractionFieldType.CscFieldTypeSimpleField, Nothing)
    End Sub

    ''' <summary>Runs the modal designer as the program does and acts on it once it shows.</summary>
    Private Shared Sub WhenShown(ByVal run As Action, ByVal act As Action(Of Form))
        Dim done As Boolean = False
        Dim failure As Exception = Nothing
        Dim onError As Threading.ThreadExceptionEventHandler = Sub(sender, e) failure = If(failure, e.Exception)
        Dim onIdle As EventHandler =
            Sub(sender, e)
                Dim shown As Form = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Visible)
                If shown Is Nothing OrElse done Then Return
                done = True
                Try
                    act(shown)
                Finally
                    shown.Close()
                End Try
            End Sub
        AddHandler Application.Idle, onIdle
        AddHandler Application.ThreadException, onError
        Try
            run()
        Finally
            RemoveHandler Application.Idle, onIdle
            RemoveHandler Application.ThreadException, onError
        End Try
        If failure IsNot Nothing Then Throw New Exception("The designer failed", failure)
    End Sub

    ''' <summary>The designer as the project builder sets it up: its settings section.</summary>
    Private Shared Function Designer() As frmValidationDesign
        Return New frmValidationDesign With {.RegRoot = "SOFTWARE\Galtarix\Transformation\4.0", .RegSection = "Settings"}
    End Function

    Private Shared Function FindAll(Of T As Control)(ByVal parent As Control) As IEnumerable(Of T)
        Return parent.Controls.Cast(Of Control)().SelectMany(Function(c) If(TypeOf c Is T, {DirectCast(c, T)}, FindAll(Of T)(c)))
    End Function

    <Fact>
    Public Sub TheDesigner_OpensOnTheClassDefaultLayout()
        Dim tabs As Integer = -1
        WhenShown(Sub() Call Designer().ShowValDesign(_project, _invoice, Nothing, 0),
                  Sub(f)
                      Dim screenshot As String = Environment.GetEnvironmentVariable("GALTARIX_SCREENSHOT")
                      If screenshot IsNot Nothing Then
                          For i As Integer = 1 To 20
                              Application.DoEvents()
                              Threading.Thread.Sleep(50)
                          Next
                          Diagnostics.Process.Start("import", "-window root " & screenshot).WaitForExit()
                      End If
                      tabs = FindAll(Of DesignerPanel)(f).Count()
                  End Sub)
        Assert.Equal(1, tabs)
    End Sub

End Class
