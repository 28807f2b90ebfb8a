' Runs a modal dialog as the program does and acts on each form it shows in turn (Mono's WinForms,
' under Xvfb): the n-th action gets the n-th form that is shown.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Friend Module DialogDriver

    Friend Function WhenShown(Of TResult)(ByVal run As Func(Of TResult), ParamArray ByVal actions As Action(Of Form)()) As TResult
        Dim handled As New List(Of Form)
        Dim onIdle As EventHandler =
            Sub(sender, e)
                Dim shown As Form = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Visible AndAlso Not handled.Contains(f))
                If shown IsNot Nothing Then
                    handled.Add(shown)
                    ' A form that no action expects is closed, so a wrong turn fails instead of hanging.
                    If handled.Count <= actions.Length Then actions(handled.Count - 1)(shown) Else shown.DialogResult = DialogResult.Cancel
                End If
            End Sub
        AddHandler Application.Idle, onIdle
        Try
            Return run()
        Finally
            RemoveHandler Application.Idle, onIdle
        End Try
    End Function

    Friend Function Find(Of T As Control)(ByVal parent As Control, ByVal name As String) As T
        Return DirectCast(parent.Controls.Find(name, True)(0), T)
    End Function

    ''' <summary>The control inside parent that has the focus, or Nothing.</summary>
    Friend Function Focused(ByVal parent As Control) As Control
        Dim active As Control = parent
        While TypeOf active Is ContainerControl AndAlso DirectCast(active, ContainerControl).ActiveControl IsNot Nothing
            active = DirectCast(active, ContainerControl).ActiveControl
        End While
        Return active
    End Function

    ''' <summary>The user presses a key in a control.</summary>
    Friend Sub Press(ByVal target As Control, ByVal key As Keys)
        GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(target, {New KeyEventArgs(key)})
    End Sub

End Module
