Partial Class dlgExtractionBenchmark
    Inherits System.Windows.Forms.Form

	'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

	'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Friend WithEvents CtlExtractionBenchmark1 As ctlExtractionBenchmark

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlgExtractionBenchmark))
        Me.CtlExtractionBenchmark1 = New Galtarix.ProjectBuilder.ctlExtractionBenchmark()
        Me.SuspendLayout()
        '
        'CtlExtractionBenchmark1
        '
        resources.ApplyResources(Me.CtlExtractionBenchmark1, "CtlExtractionBenchmark1")
        Me.CtlExtractionBenchmark1.Name = "CtlExtractionBenchmark1"
        '
        'dlgExtractionBenchmark
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.CtlExtractionBenchmark1)
        Me.KeyPreview = True
        Me.MinimizeBox = false
        Me.Name = "dlgExtractionBenchmark"
        Me.ShowInTaskbar = false
        Me.ResumeLayout(false)

    End Sub
End Class
