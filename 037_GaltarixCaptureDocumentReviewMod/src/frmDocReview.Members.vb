Imports Galtarix.Capture.Backend

Partial Public Class frmDocReview

    ''' <summary>The configuration set that the capture installation names for its projects (empty: the project's default).</summary>
    Private Function GetActiveConfigurationSet() As String
        Return CaptureBackend.Default.Configuration.ActiveConfigurationSet
    End Function

End Class
