Imports System.Windows.Forms
Imports Galtarix.Capture.Validation.Module
Imports Galtarix.Capture.BatchData

' The validation window as the start shows it: the field pane beside the viewer.
Partial Public Class ValidationModuleTests

    ''' <summary>The fields take two fifths of the width that the window shows them with, the viewer the rest.</summary>
    <Fact>
    Public Sub TheFieldPane_TakesTwoFifthsOfTheWindowsWidth()
        ScannedBatch("Thursday")
        Using manager As ACBatchManager = LoggedIn()
            Dim window As frmValidation = ShowWindow(manager)
            Try
                Application.DoEvents()
                Dim validation As Control = window.Controls.Find("CtlValidation1", True).Single()
                Dim split As SplitContainer = validation.Controls.OfType(Of SplitContainer)().Single()
                Assert.True(validation.Width > 150, "shown " & validation.Width & " wide")
                Assert.Equal(validation.Width * 2 \ 5, split.SplitterDistance)
            Finally
                window.Close()
            End Try
        End Using
    End Sub

End Class
