''' <summary>
''' The form in which the WPF designer's extraction benchmark pane initializes the control: without a selected class,
''' which the pane hands to Start.
''' </summary>
Partial Public Class ctlExtractionBenchmark

    Public Sub Init(ByVal xfolder As Galtarix.Cascade.XDoc.CscXFolder, ByVal Project As Galtarix.Cascade.Project.CscProject, _
                    ByVal ParentForm As IDisable, ByVal benchamrkOption As clsBenchmarkCommon.BenchmarkType)
        Init(xfolder, Project, ParentForm, benchamrkOption, Nothing)
    End Sub
End Class
