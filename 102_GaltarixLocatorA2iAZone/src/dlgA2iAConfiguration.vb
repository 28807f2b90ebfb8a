' Shows a dialog that launches the external process passed to its constructor, waits for it to
' exit while keeping the window responsive, then closes itself. Loading starts a timer whose first
' tick does the launch.
Imports Galtarix.Shared

Public Class dlgA2iAConfiguration
    Private m_ResMgr As New System.Resources.ResourceManager("Galtarix.Locator.A2iAZone.dlgA2iAConfiguration_lng", GetType(dlgA2iAConfiguration).Module.Assembly)
    Private m_process As System.Diagnostics.Process = Nothing

    Public Sub New(ByVal process As Process)
        Me.InitializeComponent()
        m_process = process
        LocalizeControls()
    End Sub

    Private Sub LocalizeControls()
        Me.Text = m_ResMgr.GetString("Text")
        Me.lblInfo.Text = m_ResMgr.GetString("lblInfoText")
    End Sub

    Private Sub dlgA2iAConfiguration_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Deferring the launch to the timer lets the form appear before the wait loop begins.
        timer.Start()

    End Sub

    Private Sub timer_Tick(sender As Object, e As EventArgs) Handles timer.Tick
        ' Stopping first means the launch runs on one tick only.
        timer.Stop()
        Try

            m_process.Start()
            ' Waits in 200 ms steps and handles pending window messages between waits, so the
            ' dialog keeps redrawing.
            Do While Not m_process.WaitForExit(200)
                Application.DoEvents()
            Loop
        Catch ex As Exception
            MessageBox.Show(ex.Message & vbCrLf & "WorkingDir: " & m_process.StartInfo.WorkingDirectory & vbCrLf & "FileName:" & m_process.StartInfo.FileName & vbCrLf & "Arguments: " & m_process.StartInfo.Arguments, modMain.AppTitle)
        End Try
        ' Reached after a normal exit and after a reported failure alike.
        Me.Close()
    End Sub

End Class
