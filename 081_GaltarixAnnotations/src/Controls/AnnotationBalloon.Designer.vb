Namespace Controls
Partial Class AnnotationBalloon
    Inherits System.Windows.Forms.UserControl

    'UserControl überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    Protected Overrides Sub Dispose(disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    ' The WPF host and its NotifyBalloon are held under types that load without WPF (members are
    ' reached late-bound), so the balloon's shell loads where WPF is missing (Mono); see New.
    Friend WithEvents ElementHost1 As Object
    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ElementHost1 = New System.Windows.Forms.Integration.ElementHost
        Me.NotifyBalloon1 = New Galtarix.Annotations.Controls.WPF.NotifyBalloon
        Me.SuspendLayout()
        '
        'ElementHost1
        '
        Me.ElementHost1.BackColor = System.Drawing.Color.Transparent
        Me.ElementHost1.Location = New System.Drawing.Point(3, 3)
        Me.ElementHost1.Name = "ElementHost1"
        Me.ElementHost1.Size = New System.Drawing.Size(191, 128)
        Me.ElementHost1.TabIndex = 1
        Me.ElementHost1.Text = "ElementHost1"
        Me.ElementHost1.Child = Me.NotifyBalloon1
        '
        'BaloonToolTip
        '
        Me.BackColor = System.Drawing.Color.Yellow
        Me.Controls.Add(Me.ElementHost1)
        Me.Name = "BaloonToolTip"
        Me.ResumeLayout(False)

    End Sub
    Friend NotifyBalloon1 As Object

End Class
End Namespace
