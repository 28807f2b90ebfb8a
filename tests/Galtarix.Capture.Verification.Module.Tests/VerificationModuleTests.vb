Imports System.Drawing
Imports System.Drawing.Imaging
Imports Galtarix.Capture.BatchData
Imports Galtarix.Capture.Mailroom.BatchData
Imports Galtarix.Capture.Verification.Module
Imports Galtarix.Capture.SDK
Imports Galtarix.Capture.SDK.CustomModule
Imports Galtarix.Capture.SDK.Data
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Mailroom.Licensing
Imports Galtarix.Verification
Imports Infragistics.Win.UltraWinToolbars
Imports Microsoft.Win32

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

<Collection("Capture host")>
Public Class VerificationModuleTests

    Private ReadOnly _host As CaptureInstallation
    Private ReadOnly _xdocFiles As New List(Of String)

    Public Sub New(host As CaptureInstallation)
        _host = host
    End Sub

    <Fact>
    Public Sub StartStopsAtTheLicenceClientsRefusal()
        Dim message As String = ""

        Assert.False(Main.InitOem("", New KcLicenseProvider(), message))

        Assert.Equal(KcLicenseProvider.NoLicenseServer, message)
    End Sub

    ''' <summary>
    ''' Behind the licence check, as the start goes on: the OEM object with a permanent licence, the login as the
    ''' verification module, the window with polling on. No batch waits, so the window polls; the batch that then
    ''' arrives, with two documents, is opened by the polling timer. The user keys the first document's field: the
    ''' window moves on to the next document not verified; keyed too, the batch is closed (the user says yes).
    ''' </summary>
    <Fact>
    Public Sub PollingOpensTheBatch_VerifyingAFieldMovesToTheNextDocument_TheLastClosesTheBatch()
        Using key As RegistryKey = Registry.LocalMachine.CreateSubKey("SOFTWARE\Galtarix\Transformation\4.0\BatchSettings")
            key.SetValue("PollToOpenBatch", "1")
            key.SetValue("PollIntervall", "1")
        End Using
        Dim messages As New List(Of String)
        Dim arrived As Boolean = False
        Dim shown As New List(Of String)
        Dim closed As Boolean = False

        BehindTheLicenceCheck()
        Using Main.BatchManager
            RunWindow(messages,
                Function()
                    If Main.m_ofrmVerification.TimerPolling.Enabled AndAlso Not arrived Then
                        arrived = True
                        ScannedAndExtracted("Monday")
                    End If
                    If closed Then Return modBatch.MailroomBatch Is Nothing
                    Dim box As TextBox = Main.m_ofrmVerification.CtlVerification1.Controls.Find("§$§CLASSFIELD§$§_Name", True).Cast(Of TextBox)().FirstOrDefault()
                    If box Is Nothing OrElse Not box.Visible Then Return False
                    If box.Text = "Smith" Then
                        ' Both keyed, the window came round to the first document again: the user closes the batch.
                        closed = True
                        Click("CloseBatch")
                        Return False
                    End If
                    shown.Add(Main.m_ofrmVerification.stbValidation.Panels("Document").Text)
                    box.Text = "Smith"
                    GetType(Control).GetMethod("OnKeyPress", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(box, {New KeyPressEventArgs(ChrW(13))})
                    Return False
                End Function)

            Assert.Equal({"Document 1 of 2", "Document 2 of 2"}, shown)
            Assert.Equal({"Do you want to close the batch?"}, messages)
            For Each file As String In _xdocFiles
                Dim saved As New CscXDocumentClass()
                saved.Load(file)
                Assert.Equal("Smith", saved.Fields.ItemByName("Name").Text)
                Assert.True(saved.Fields.ItemByName("Name").Verified)
            Next
            Using verification As New ACBatchManager(Galtarix.Capture.Mailroom.Common.MODULE_VERIFICATION_UNIQUEID, "Tests", "1.0")
                verification.LoginToRuntimeSession(False, "", "")
                Assert.False(verification.BatchOpenNext())
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Behind the licence check, on the batch that polling opened: the page shown is rejected with the note the user
    ''' writes, and unrejected again; then the user suspends the batch (says yes).
    ''' </summary>
    <Fact>
    Public Sub RejectingThePageKeepsTheNote_UnrejectTakesItBack_SuspendLetsTheBatchGo()
        Using key As RegistryKey = Registry.LocalMachine.CreateSubKey("SOFTWARE\Galtarix\Transformation\4.0\BatchSettings")
            key.SetValue("PollToOpenBatch", "1")
            key.SetValue("PollIntervall", "1")
        End Using
        Dim messages As New List(Of String)
        Dim arrived As Boolean = False
        Dim steps As New List(Of String)
        Dim page As MailroomPage = Nothing

        BehindTheLicenceCheck()
        Using Main.BatchManager
            RunWindow(messages,
                Function()
                    If Main.m_ofrmVerification.TimerPolling.Enabled AndAlso Not arrived Then
                        arrived = True
                        ScannedAndExtracted("Tuesday")
                    End If
                    If steps.Count = 3 Then Return True
                    If modBatch.MailroomBatch Is Nothing OrElse Not Main.m_ofrmVerification.CtlVerification1.Visible Then Return False
                    If page Is Nothing Then page = CType(modBatch.MailroomBatch.GetIndexedACDocument(1), MailroomDocument).Page(1)
                    Dim tool As String = {"Reject", "Unreject", "SuspendBatch"}(steps.Count)
                    Click(tool)
                    steps.Add(tool & ":" & page.IsRejected & ":" & page.RejectNote)
                    Return False
                End Function,
                Sub(dialog)
                    DirectCast(dialog.Controls.Find("txtRejectNote", True)(0), RichTextBox).Text = "Torn"
                    dialog.DialogResult = DialogResult.OK
                End Sub)

            Assert.Equal({"Reject:True:Torn", "Unreject:False:Torn", "SuspendBatch:False:Torn"}, steps)
            Assert.Equal({"Do you want to suspend the batch?"}, messages)
            Using verification As New ACBatchManager(Galtarix.Capture.Mailroom.Common.MODULE_VERIFICATION_UNIQUEID, "Tests", "1.0")
                verification.LoginToRuntimeSession(False, "", "")
                Assert.Equal("Suspended", verification.GetAvailableBatchCollection().BatchInfos("Tuesday").State)
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Behind the licence check, on the batch that polling opened: the first document's field keyed is verified; back on
    ''' the first document, the user sets the field to not verified again, and the window counts two documents to verify.
    ''' </summary>
    <Fact>
    Public Sub AFieldSetToNotVerifiedCountsItsDocumentAsNotVerifiedAgain()
        Using key As RegistryKey = Registry.LocalMachine.CreateSubKey("SOFTWARE\Galtarix\Transformation\4.0\BatchSettings")
            key.SetValue("PollToOpenBatch", "1")
            key.SetValue("PollIntervall", "1")
        End Using
        Dim messages As New List(Of String)
        Dim arrived As Boolean = False
        Dim steps As New List(Of String)

        BehindTheLicenceCheck()
        Using Main.BatchManager
            RunWindow(messages,
                Function()
                    If Main.m_ofrmVerification.TimerPolling.Enabled AndAlso Not arrived Then
                        arrived = True
                        ScannedAndExtracted("Wednesday")
                    End If
                    Dim box As TextBox = Main.m_ofrmVerification.CtlVerification1.Controls.Find("§$§CLASSFIELD§$§_Name", True).Cast(Of TextBox)().FirstOrDefault()
                    If box Is Nothing OrElse Not box.Visible Then Return False
                    Dim field = Function() Main.m_ofrmVerification.BatchView1.XDocInfo.XDocument.Fields.ItemByName("Name")
                    Select Case steps.Count
                        Case 0
                            box.Text = "Smith"
                            GetType(Control).GetMethod("OnKeyPress", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(box, {New KeyPressEventArgs(ChrW(13))})
                            Click("FirstDocument")
                            steps.Add(field().Text & ":" & field().Verified)
                        Case 1
                            Click("SetFieldToNotVerified")
                            steps.Add(field().Text & ":" & field().Verified & ":" & modBatch.MailroomBatch.NotVerifiedDocumentCount(False))
                        Case Else
                            Return True
                    End Select
                    Return False
                End Function)
        End Using

        Assert.Equal({"Smith:True", "Smith:False:2"}, steps)
    End Sub

    ''' <summary>
    ''' Behind the licence check, the settings the user changes in the settings dialog (the left mouse pans) are saved
    ''' and taken by the window's verification control; script debugging stays off without a batch that allows it.
    ''' </summary>
    <Fact>
    Public Sub SettingsTakenWithOKAreSavedAndReachTheVerificationControl()
        Dim messages As New List(Of String)
        Dim scriptDebugging As Boolean = True

        BehindTheLicenceCheck()
        Using Main.BatchManager
            Dim clicked As Boolean = False
            RunWindow(messages,
                Function()
                    If clicked Then Return True
                    clicked = True
                    Click("Settings")
                    Return False
                End Function,
                Sub(dialog)
                    Dim misc As Control = dialog.Controls.Find("CtlVerificationUserSettingsMisc1", True)(0)
                    scriptDebugging = misc.Controls.Find("chkAllowScriptDebugging", True)(0).Enabled
                    DirectCast(misc.Controls.Find("optLeftMouse", True)(0), Infragistics.Win.UltraWinEditors.UltraOptionSet).CheckedIndex = 1
                    dialog.DialogResult = DialogResult.OK
                End Sub)
        End Using

        Assert.False(scriptDebugging)
        Assert.Equal(VerificationUserSettings.eLeftMouseAction.LeftMouseActionPan, Main.m_ofrmVerification.CtlVerification1.DefaultLeftMouseAction)
        Assert.Equal(VerificationUserSettings.eLeftMouseAction.LeftMouseActionPan, New VerificationUserSettings("SOFTWARE\Galtarix\Transformation\4.0\Verification", "Settings").DefaultLeftMouseAction)
    End Sub

    Private Shared Sub Click(tool As String)
        Dim toolbars As UltraToolbarsManager = Main.m_ofrmVerification.Toolbars
        GetType(UltraToolbarsManager).GetMethod("OnToolClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(toolbars, {toolbars.Tools(tool)})
    End Sub

    Private Shared Sub BehindTheLicenceCheck()
        Main._oem = New Oemization(Function() "")
        Main._oem.License.SetLicense(New LicenseData50 With {.LicType = LicenseType.LicensePermanent})
        Main.BatchManager = New ACBatchManager(Galtarix.Capture.Mailroom.Common.MODULE_VERIFICATION_UNIQUEID, "Tests", "1.0")
        Main.BatchManager.LoginToRuntimeSession(False, "", "")
        Main.ReportingSession = New Galtarix.Mailroom.Reporting.Session.Verification(True)
        Main.m_ofrmVerification = New frmVerification()
        ' The control's own check of the engine's validation licence stays in force: the test starts behind it.
        GetType(Galtarix.Verification.ctlVerification).GetField("m_bLicenseChecked", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).SetValue(Main.m_ofrmVerification.CtlVerification1, True)
        Main.m_ofrmVerification.LoadUserSettings()
    End Sub

    ''' <summary>
    ''' Shows the window as the start runs it, until done holds (asked each idle turn) or a minute passed; every other
    ''' window that opens is answered: a dialog by the answer given, a message (noted by its text) Yes.
    ''' </summary>
    Private Shared Sub RunWindow(messages As List(Of String), done As Func(Of Boolean), Optional answer As Action(Of Form) = Nothing)
        Dim window As frmVerification = Main.m_ofrmVerification
        Dim started As DateTime = DateTime.Now
        Dim handled As New List(Of Form)
        Dim asking As Boolean = False
        Dim onIdle As EventHandler =
            Sub(sender, e)
                For Each other As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f IsNot window AndAlso f.Visible AndAlso Not handled.Contains(f)).ToList()
                    handled.Add(other)
                    Dim text = other.GetType().GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
                    If text Is Nothing AndAlso answer IsNot Nothing Then
                        answer(other)
                        Continue For
                    End If
                    messages.Add(If(text Is Nothing, other.Text, CStr(text.GetValue(other))))
                    other.DialogResult = DialogResult.Yes
                Next
                ' A step that waits for a dialog turns here again: it is not asked anew until it returned.
                If asking Then Return
                asking = True
                If done() OrElse DateTime.Now - started > TimeSpan.FromMinutes(1) Then window.Close()
                asking = False
            End Sub
        AddHandler Application.Idle, onIdle
        Try
            Application.Run(window)
        Finally
            RemoveHandler Application.Idle, onIdle
        End Try
    End Sub

    ''' <summary>
    ''' The batch class Letters (scan, then verification) with the engine's project, and a batch of two documents that the
    ''' scan step gives a page each and the extraction a root folder (Folder.xfd) with an XDoc of each page; the scan step
    ''' closes it, so it waits for verification.
    ''' </summary>
    Private Sub ScannedAndExtracted(batchName As String)
        Dim project As String = Path.Combine(_host.ServerPath, "Letters.fpr")
        Dim engineProject As New Galtarix.Cascade.Project.CscProjectClass()
        engineProject.AddClass("Letter", "").Fields.AddByName("Name", CscExtractionFieldType.CscFieldTypeSimpleField, Type.Missing)
        engineProject.Save(project)
        File.WriteAllText(Path.Combine(_host.ServerPath, "BatchClasses", "Letters.xml"),
            "<AscentCaptureSetup><BatchClasses><BatchClass Name='Letters'><BatchModules>" &
            "<BatchModule ModuleID='LCI.Scan'/><BatchModule ModuleID='Galtarix.Verification'/></BatchModules>" &
            "<BatchClassCustomStorageStrings><BatchClassCustomStorageString Name='TM.Project' Value='" & project & "'/><BatchClassCustomStorageString Name='TM.COPYPROJECT' Value='0'/></BatchClassCustomStorageStrings>" &
            "</BatchClass></BatchClasses><DocumentClasses><DocumentClass Name='Letter'><FormTypes><FormType Name='Letter Form' FixedPageCount='0' SamplePageCount='1'/></FormTypes>" &
            "</DocumentClass></DocumentClasses><FolderClasses/></AscentCaptureSetup>")
        CaptureHost.CreateBatch("Letters", batchName, "Letter Form", "Letter Form")

        Using scan As New ACBatchManager("LCI.Scan", "Tests", "1.0")
            scan.LoginToRuntimeSession(False, "", "")
            Assert.True(scan.BatchOpenNext())
            Dim batchElement As IACDataElement = scan.ActiveBatch.ExtractRuntimeACDataElement(0).FindChildElementByName("Batch")
            Dim imagePath As String = Path.Combine(batchElement.AttributeValue("ImageDirectory"), CInt(batchElement.AttributeValue("ExternalBatchID")).ToString("X8"))
            Dim rootFolder As New CscXFolderClass()
            Dim documents = batchElement.FindChildElementByName("Documents").FindChildElementsByName("Document")
            For number As Integer = 1 To documents.Count
                Dim pageFile As String = Path.Combine(imagePath, number.ToString("X8") & ".tif")
                Using page As New Bitmap(120, 80)
                    page.Save(pageFile, ImageFormat.Tiff)
                End Using
                documents(number).FindChildElementByName("Pages").CreateChildElement("Page").AttributeValue("ImageFile") = pageFile
                Dim xdoc As New CscXDocumentClass()
                xdoc.Import(pageFile, "TIFF")
                xdoc.FileName = Path.ChangeExtension(pageFile, ".xdc")
                _xdocFiles.Add(xdoc.FileName)
                xdoc.ExtractionClass = "Letter"
                xdoc.Fields.Create("Name").Text = "Smyth"
                xdoc.Valid = True
                rootFolder.DocInfos.AddByXDoc(xdoc)
            Next
            rootFolder.FileName = Path.Combine(imagePath, "Folder.xfd")
            rootFolder.Save()
            scan.BatchClose(False, DorvolinDbState.Ready)
        End Using
    End Sub

End Class
