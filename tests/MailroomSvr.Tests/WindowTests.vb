' Tests the mail room server's start-up licence check and its main window, all driven through
' reflection. CaptureHostInstallation builds a throwaway capture installation in a temporary
' folder and points the machine registry key at it. xunit creates one instance and shares it
' across WindowTests as a class fixture. The licence tests call modMain.InitOem with the
' licence-server client. The window tests first place an OEM object in modMain's private field.
' They then show the window, call its activation handler and click tools through the toolbar
' manager's protected OnToolClick. Results are read from the event log, the error label and the
' current user's registry.
Imports System.Reflection
Imports System.Windows.Forms
Imports Galtarix.Mailroom.Licensing
Imports Infragistics.Win.UltraWinToolbars
Imports Microsoft.Win32
Imports MailroomSvr

''' <summary>
''' A capture host installed in a folder of its own (its registry key in the test run's own registry) whose batch class
''' Invoices passes the server mailroom. The capture backend reads the installation once a process, so the tests share it.
''' </summary>
Public Class CaptureHostInstallation
    Implements IDisposable

    ''' <summary>
    ''' The GUID in "N" form makes the folder unique per run, so leftover folders from other runs
    ''' never collide.
    ''' </summary>
    Public ReadOnly ServerPath As String = Path.Combine(Path.GetTempPath(), "galtarix-mailroomsvr-" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(Path.Combine(ServerPath, "Local"))
        Directory.CreateDirectory(Path.Combine(ServerPath, "Config"))
        Directory.CreateDirectory(Path.Combine(ServerPath, "BatchClasses"))
        ' ServerPath and LocalPath point the capture backend at the folders made above.
        Using key = Registry.LocalMachine.CreateSubKey(Galtarix.SDK.CaptureInfo.CaptureInfo.RegistryKey)
            key.SetValue("ServerPath", ServerPath)
            key.SetValue("LocalPath", Path.Combine(ServerPath, "Local"))
            key.SetValue("CurrentVersion", "10.2")
            key.SetValue("AppTitle", "Galtarix Capture 10.2")
        End Using
        File.WriteAllText(Path.Combine(ServerPath, "Config", "ACConfig.xml"), "<ACConfig/>")
        ' Invoices goes to LCI.Mailroom, with LCI.QC as its exception module, and then on to
        ' LCI.Validation.
        File.WriteAllText(Path.Combine(ServerPath, "BatchClasses", "Invoices.xml"),
            "<AscentCaptureSetup><BatchClasses><BatchClass Name='Invoices'><BatchModules><BatchModule ModuleID='LCI.Mailroom' ExceptionModuleID='LCI.QC'/>" &
            "<BatchModule ModuleID='LCI.Validation'/></BatchModules><BatchClassCustomStorageStrings/></BatchClass></BatchClasses>" &
            "<DocumentClasses><DocumentClass Name='Invoice'><IndexFieldDefinitions/><FormTypes><FormType Name='Invoice Form' FixedPageCount='0' SamplePageCount='1'/>" &
            "</FormTypes></DocumentClass></DocumentClasses><FolderClasses/></AscentCaptureSetup>")
        ' Set for the whole test process; Dispose does not reset it.
        Environment.SetEnvironmentVariable("NoSchedulerAutoStart", "1")
    End Sub

    ''' <summary>
    ''' Only the folder tree is removed; the registry values written in the constructor stay.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(ServerPath, True)
    End Sub

End Class

Public Class WindowTests
    Implements IClassFixture(Of CaptureHostInstallation)

    Private Const Hidden As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance Or BindingFlags.Static

    ''' <summary>
    ''' The test assembly's output folder, used as the folder expected to hold the product assembly.
    ''' </summary>
    Private Shared ReadOnly TestFolder As String = Path.GetDirectoryName(GetType(WindowTests).Assembly.Location)

    Private Shared ReadOnly StartModule As Type = GetType(frmMain).Assembly.GetType("MailroomSvr.modMain")

    ''' <summary>The start's check (modMain.InitOem) with the licence-server client: False with its message.</summary>
    Private Shared Function InitOem(folder As String, ByRef message As String) As Boolean
        ' InitOem's third parameter is ByRef, so reflection writes the new value back into args,
        ' and the message is read from args(2) after the call.
        Dim args As Object() = {folder, New KcLicenseProvider(), ""}
        Dim result As Boolean = CBool(StartModule.GetMethod("InitOem", Hidden).Invoke(Nothing, args))
        message = CStr(args(2))
        Return result
    End Function

    ''' <summary>
    ''' Tries a field first, then a property, public or not, on the runtime type. If neither exists,
    ''' GetProperty returns Nothing and the GetValue call throws.
    ''' </summary>
    Private Shared Function Member(Of T)(owner As Object, name As String) As T
        Dim field As FieldInfo = owner.GetType().GetField(name, Hidden Or BindingFlags.Public)
        Return CType(If(field IsNot Nothing, field.GetValue(owner), owner.GetType().GetProperty(name, Hidden Or BindingFlags.Public).GetValue(owner)), T)
    End Function

    <Fact>
    Public Sub StartWithoutTheProductAssembly_StopsWithItsMessage()
        Dim message As String = ""

        ' The path under the test folder holds no product assembly, so InitOem fails with the
        ' missing-file message.
        Assert.False(InitOem(Path.Combine(TestFolder, "no-product"), message))
        Assert.Contains("Galtarix.OEM.Product.dll was not found", message)
    End Sub

    <Fact>
    Public Sub StartWithTheLicenceRefused_StopsWithTheLicenceClientsMessage()
        Dim message As String = ""

        Assert.False(InitOem(TestFolder, message))
        ' Equality with the client's NoLicenseServer text shows the check got past the assembly
        ' lookup to the licence client.
        Assert.Equal(KcLicenseProvider.NoLicenseServer, message)
    End Sub

    ''' <summary>
    ''' The window as the start shows it once the licence was checked: the product's OEM object in place; Xvfb has no
    ''' window manager that would activate it, so its first activation (the login) is called.
    ''' </summary>
    Private Shared Function ShowLoggedIn() As frmMain
        StartModule.GetField("m_IOEM", Hidden).SetValue(Nothing, New Galtarix.OEM.OEMInfo().InitServerResources(TestFolder))
        Dim window As New frmMain()
        window.Show()
        GetType(frmMain).GetMethod("frmMain_Activated", Hidden).Invoke(window, {window, EventArgs.Empty})
        Return window
    End Function

    Private Shared Sub ClickTool(window As frmMain, key As String)
        Dim toolbars = Member(Of UltraToolbarsManager)(window, "UltraToolbarsManager1")
        ' Invokes the protected OnToolClick with the tool looked up by its key, so the window's
        ' tool-click handling runs as if the tool were clicked.
        GetType(UltraToolbarsManager).GetMethod("OnToolClick", Hidden).Invoke(toolbars, {toolbars.Tools(key)})
    End Sub

    <Fact>
    Public Sub ProcessNextBatch_StopsAtTheLicenceCheckAndLogsItsMessageAsAnError()
        Dim window As frmMain = ShowLoggedIn()
        Try
            ClickTool(window, "Process Next Batch")

            Assert.Contains(window.lstEventLog.Items.Cast(Of String)(), Function(line) line.Contains("[Error]") AndAlso line.EndsWith(KcLicenseProvider.NoLicenseServer))
            Assert.Equal("1", window.lblNumberOfErrors.Text)
        Finally
            window.Close()
        End Try
    End Sub

    <Fact>
    Public Sub PollingIntervalSetInThePollingDialog_IsSavedWhenTheWindowCloses()
        Dim window As frmMain = ShowLoggedIn()
        ' The dialog is modal: a timer of the window's thread sets the interval and confirms it.
        Dim answer As New Timer With {.Interval = 100}
        AddHandler answer.Tick, Sub()
                                    Dim dialog As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Name = "dlgPolling")
                                    ' Until the dialog opens, each 100 ms tick returns without
                                    ' acting.
                                    If dialog Is Nothing Then Return
                                    ' Stopped first, so that no later tick acts again.
                                    answer.Stop()
                                    Member(Of NumericUpDown)(dialog, "nudIntervall").Value = 120
                                    Member(Of Button)(dialog, "btnOK").PerformClick()
                                End Sub
        answer.Start()
        ' This call returns only after the timer has confirmed the dialog.
        ClickTool(window, "Polling...")
        ' The value is checked after Close, so the test needs the interval saved when the window
        ' closes.
        window.Close()

        Using key = Registry.CurrentUser.OpenSubKey("SOFTWARE\Galtarix\Transformation\4.0")
            ' The interval is expected as the string "120".
            Assert.Equal("120", key.GetValue("PollingInterval"))
        End Using
    End Sub

End Class
