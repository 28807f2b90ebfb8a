' Checks whether an image file is colour, retrying the load within a configured time window when
' the batch supports high availability, and builds a file name that does not collide with an
' existing file by appending a counter. The correction control's saving and loading events drive
' one shared status bar panel, PBar. Each started handler resets the panel to a 0–100 range, sets
' its label and shows it. Each increment handler sets the percentage and hides the panel once it
' reaches 100. Project events open the script window, and they pump messages only while that
' window is visible.
Option Strict Off
Option Explicit On 

Imports Galtarix.Cascade
Imports Galtarix.Cascade.Project2
Imports Galtarix.Cascade.XDoc2
Imports Galtarix.Cascade.Image2
Imports Galtarix.Cascade.RecSearch2
Imports Galtarix.Cascade.PDFDocument2
Imports GaltarixOEM = Galtarix.OEM
Imports Galtarix.Mailroom.Common
Imports Galtarix.Mailroom.Batch

Partial Public Class frmCorrection
    Inherits System.Windows.Forms.Form
    Implements Galtarix.ProjectExtension.IApplication

    ''' <summary>
    ''' Last percentage from the saving increment event; reset to 0 when saving starts.
    ''' </summary>
    Private m_bSaveProgress As Integer
    ''' <summary>
    ''' Last percentage from the loading increment event; reset to 0 when loading starts.
    ''' </summary>
    Private m_bLoadProgress As Integer

    ''' <summary>
    ''' The script window opened by m_oProject_ShowScriptWindow; its visibility decides whether
    ''' m_oProject_DoEvents pumps messages.
    ''' </summary>
    Private WithEvents m_Script As Galtarix.ProjectExtension.frmScript
	Private WithEvents m_oProject As Galtarix.Cascade.Project.CscProject

    Private Function HA_CheckIfColorTIF(ByVal sFilename As String) As Boolean
        Dim oCscImage As Galtarix.Cascade.Image.CscImage = New Galtarix.Cascade.Image.CscImage()
        ' The previous cursor is restored on every exit, including the paths that rethrow a load
        ' failure.
        Dim hourglass As Cursor = Me.Cursor
        Me.Cursor = Cursors.WaitCursor

        If MailroomBatch.SupportHighAvailability Then
            ' The retry budget in seconds is read from the batch configuration on each call.
            Dim sec As Integer = CType(MailroomBatch, Galtarix.AC7.BatchData.ACBatch).ACBatchSetup.ACConfig.MaxRetrySeconds
            Dim bRetrySuccessful As Boolean = False
            Dim startTime As Date = Now
            Do Until bRetrySuccessful
                Try
                    oCscImage.Load(sFilename, 0)
                    bRetrySuccessful = True
                Catch ex As Exception
                    ' With a budget of 10, failures inside the first 10 seconds sleep and retry,
                    ' and the first failure after that is rethrown. No attempt count limits the
                    ' loop, so only elapsed time ends it.
                    If Now.Subtract(startTime).TotalSeconds > sec Then
                        Me.Cursor = hourglass
                        Throw
                    Else
                        System.Threading.Thread.Sleep(CType(MailroomBatch, Galtarix.AC7.BatchData.ACBatch).ACBatchSetup.ACConfig.MilliSecondsBetweenTries)
                    End If
                End Try
            Loop
        Else
            ' Without high availability there is one attempt, and any failure is rethrown.
            Try
                oCscImage.Load(sFilename, 0)
            Catch
                Me.Cursor = hourglass
                Throw
            End Try
        End If

        Me.Cursor = hourglass

        Return oCscImage.IsColor
    End Function

    Private Function GetUniqueFilename(ByVal FileName As String) As String
        Dim Counter As Integer

        Counter = 0

        Dim tempFileName = FileName
        Dim testFile As New System.IO.FileInfo(tempFileName)
        Dim DirName As String = testFile.DirectoryName
        Dim FileExt As String = testFile.Extension
        ' For C:\scan\page.tif, FileOnly is page and FileExt is .tif. If that file exists,
        ' page_1.tif, page_2.tif and so on are tried until one does not exist.
        Dim FileOnly As String = testFile.Name.Substring(0, testFile.Name.Length - FileExt.Length)

        While testFile.Exists
            Counter = Counter + 1
            ' The counter suffix goes before the extension, and each candidate is tested again
            ' against the same directory.
            tempFileName = String.Concat(DirName, "\", FileOnly, "_", Counter.ToString, FileExt)
            testFile = New System.IO.FileInfo(tempFileName)
        End While

        ' the file does not exist, so it must be unique
        GetUniqueFilename = tempFileName
    End Function

    Private Sub CtlCorrection1_ktmValidationStarted(ByVal sender As Object, ByVal infomsg As String)

        SetStatusbarInfoMessage(infomsg)

    End Sub

    Private Sub CtlCorrection1_ktmSavingStarted(ByVal sender As Object, ByVal e As System.EventArgs)

        m_bSaveProgress = 0
        stbCorrection.Panels("PBar").ProgressBarInfo.Value = 0
        stbCorrection.Panels("PBar").ProgressBarInfo.Minimum = 0
        stbCorrection.Panels("PBar").ProgressBarInfo.Maximum = 100
        stbCorrection.Panels("PBar").ProgressBarInfo.Label = m_oResMgr.GetString("Msg_Saving")
        stbCorrection.Panels("PBar").Visible = True

    End Sub

    Private Sub CtlCorrection1_ktmSavingIncrement(ByVal sender As Object, ByVal percent As Integer, ByVal document As Galtarix.Cascade.XDoc.CscXDocument)

        ' The percentage is stored before the document is handled, so the bar shows the value
        ' reported with that document.
        m_bSaveProgress = percent
        If Not IsNothing(document) Then
            ' increment the count of the number of times the currently displayed document has been saved
            SaveDocument(document.XValues.ItemByName("__DOCGUID").Value)
        End If  'Not IsNothing(document)
        stbCorrection.Panels("PBar").ProgressBarInfo.Value = m_bSaveProgress
        SetStatusbarInfoMessage(String.Format(m_oResMgr.GetString("Msg_Progress_Percent"), m_bSaveProgress))
        ' The panel stays hidden until a started handler shows it again.
        If m_bSaveProgress >= 100 Then
            SetStatusbarInfoMessage(String.Empty)
            stbCorrection.Panels("PBar").Visible = False
        End If

    End Sub

    Private Sub CtlCorrection1_ktmLoadingStarted(ByVal sender As Object, ByVal e As System.EventArgs)

        m_bLoadProgress = 0
        stbCorrection.Panels("PBar").ProgressBarInfo.Value = 0
        stbCorrection.Panels("PBar").ProgressBarInfo.Minimum = 0
        stbCorrection.Panels("PBar").ProgressBarInfo.Maximum = 100
        stbCorrection.Panels("PBar").ProgressBarInfo.Label = m_oResMgr.GetString("Msg_Loading")
        stbCorrection.Panels("PBar").Visible = True

    End Sub

    Private Sub CtlCorrection1_ktmLoadingIncrement(ByVal sender As Object, ByVal percent As Integer, ByVal document As Galtarix.Cascade.XDoc.CscXDocument)

        m_bLoadProgress = percent

        ' The display logic matches the saving increment, but with the loading message and no
        ' per-document call.
        stbCorrection.Panels("PBar").ProgressBarInfo.Value = m_bLoadProgress
        SetStatusbarInfoMessage(String.Format(m_oResMgr.GetString("Msg_Progress_Load_Percent"), m_bLoadProgress))
        If m_bLoadProgress >= 100 Then
            SetStatusbarInfoMessage(String.Empty)
            stbCorrection.Panels("PBar").Visible = False
        End If

    End Sub

    Private Sub m_oProject_ShowScriptWindow()

        ' Passes the same project instance whose events this form receives.
        m_Script.ShowScriptWindow(m_oProject)

    End Sub

    Private Sub m_oProject_DoEvents()

        ' Application.DoEvents processes pending messages only while the script window is visible.
        If m_Script.Visible Then
            Application.DoEvents()
        End If

    End Sub

End Class
