''' <summary>
''' The progress window that the zone locators show while they read and segment their sample documents: a title, a
''' text of the step in hand and a bar that runs to the number of steps.
''' </summary>
Public Class dlgProgress
    Inherits Form

    Private ReadOnly _stepLabel As New Label With {.Dock = DockStyle.Top, .Height = 24}
    Private ReadOnly _progressBar As New ProgressBar With {.Dock = DockStyle.Top, .Height = 20}

    Public Sub New()
        FormBorderStyle = FormBorderStyle.FixedDialog
        ControlBox = False
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(360, 60)
        Padding = New Padding(8)
        Controls.Add(_progressBar)
        Controls.Add(_stepLabel)
    End Sub

    ''' <summary>Sets the title, the first step's text and the number of steps.</summary>
    Public Sub Init(title As String, stepText As String, maximum As Integer)
        Text = title
        _stepLabel.Text = stepText
        _progressBar.Minimum = 0
        _progressBar.Maximum = Math.Max(1, maximum)
        _progressBar.Value = 0
    End Sub

    ''' <summary>Shows the step reached and its text; finished fills the bar.</summary>
    Public Sub Progress(value As Integer, stepText As String, finished As Boolean)
        _progressBar.Value = If(finished, _progressBar.Maximum, Math.Max(0, Math.Min(_progressBar.Maximum, value)))
        If Not String.IsNullOrEmpty(stepText) Then _stepLabel.Text = stepText
        Refresh()
    End Sub
End Class
