Option Strict Off
Option Explicit On

Imports System.IO
Imports Galtarix.Cascade.Project
Imports Galtarix.Locator
Imports Galtarix.Shared
Imports Galtarix.Memphis.Forms
Imports Galtarix.Mailroom.Common
Imports Galtarix.Mailroom.Shared
Imports System.Windows.Forms
Imports Galtarix.OEM
Imports System.Reflection
Imports Galtarix.Licensing
Imports Galtarix.Recognizer
Imports System.Resources


Public Class clsAppStarter

    Private Shared m_oResMgr As New ResourceManager("Galtarix.ProjectBuilder.clsAppStarter_lng", _
                                         GetType(clsAppStarter).Module.Assembly)

    ''' <summary>
    ''' Entry point. The resolve handler is attached before Launch so that assemblies which fail to
    ''' load while starting up are reported too.
    ''' </summary>
    Public Shared Sub Main()
        Try
            AddHandler AppDomain.CurrentDomain.AssemblyResolve, AddressOf clsAppStarter.CurrentDomain_AssemblyResolve
            clsAppStarter.Launch()
            ' Runs the pending finalizers before the process exits. This runs only when Launch
            ' returns without throwing.
            GC.Collect()
            GC.WaitForPendingFinalizers()
        Catch ex As Exception
            ' Only exceptions that Launch lets through reach this handler.
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Public Shared Function CurrentDomain_AssemblyResolve(ByVal sender As Object, ByVal args As ResolveEventArgs) As System.Reflection.Assembly

        ' The first element is the simple assembly name, without version, culture or key.
        Dim planguages() As String = args.Name.Split(",")

        ' The XmlSerializer probes for a pregenerated serializer assembly and falls back when none
        ' is found, so this miss is silent.
        If (args.Name.StartsWith("KSALicClnt.XmlSerializers")) Then
            Return Nothing
        End If

        ' Satellite resource probes also fail silently, because the ResourceManager falls back to
        ' the neutral culture. Every other miss shows a message. Returning Nothing always lets the
        ' load fail normally.
        If (Not planguages(0).EndsWith(".resources", StringComparison.InvariantCultureIgnoreCase)) Then
            If (m_IOEM Is Nothing) Then
                MessageBox.Show(String.Format("Unresolved Assembly: {0}", args.Name), "")
            Else
                MessageBox.Show(String.Format("Unresolved Assembly: {0}", args.Name), m_IOEM.MsgBoxTitle)
            End If
        End If

        Return Nothing

    End Function

    Public Shared Sub Launch()

        ' This must run before any window is created.
        Application.EnableVisualStyles()

        Try
            ' A culture failure is shown to the user but does not stop the start.
            Galtarix.Shared.Culture.InitializeCulture(modMain.ROOT_KEY)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

        Dim exceptionHandler As New CustomExceptionHandler()
        ' Registered before Application.Run, so exceptions on the UI thread are routed to the
        ' handler instead of ending the message loop.
        AddHandler Application.ThreadException, AddressOf exceptionHandler.OnThreadException

        Dim sLaunch As String
        sLaunch = System.Reflection.Assembly.GetExecutingAssembly().Location
        ' This is the folder of the running assembly, without a trailing backslash. For example,
        ' "C:\App\pb.exe" gives "C:\App".
        Dim strOEMPath As String = sLaunch.Substring(0, sLaunch.LastIndexOf("\"c))

        If (System.IO.File.Exists(strOEMPath & "\Galtarix.OEM.Product.dll") = False) Then
            MessageBox.Show(String.Format(m_oResMgr.GetString("ErrorGaltarixOEMProductDllMissing"), "Galtarix.OEM.Product", strOEMPath), "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If

        Dim oOEMInfo As New OEMInfo

        Try
            m_IOEM = oOEMInfo.InitProjectBuilderResources(strOEMPath)
        Catch ex As Exception
            MessageBox.Show(m_oResMgr.GetString("ErrorStartingApplication") & vbCrLf & ex.Message & vbCrLf & _
                                      m_oResMgr.GetString("ErrorContactYourAdministrator"), "", _
                                      MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End Try

        ' The Cascade builder type skips loading the registry licence.
        If (Not m_IOEM.ProjectBuilderType = Galtarix.OEM.ProjectBuilderTypes.Cascade) Then
            Dim oRegLic As New clsRegLic
            oRegLic.Init(m_IOEM)

            If (Not oRegLic.LoadLic(True)) Then Return
        End If


        'check license
        If (m_IOEM Is Nothing) Then
            MessageBox.Show(m_oResMgr.GetString("ErrorStartingApplicationOEM"), m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If

        ' The licence checks all run before the splash, so a rejected start never shows it.
        If (m_IOEM.License.IsExpired(False)) Then
            MessageBox.Show(m_oResMgr.GetString("ErrorStartingApplicationLicenseIsExpired"), m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If

        If (InitComponent_Licensing() = False) Then
            MessageBox.Show(m_oResMgr.GetString("ErrorStartingApplication"), m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If

        m_IOEM.ShowSplash()

        ' Lets the splash paint before frmMain is constructed.
        Application.DoEvents()

        pfrmMain = New frmMain
        pApplicationWindow = pfrmMain

        ' These are assigned only after frmMain is created, so code in its constructor sees the
        ' earlier values.
        REG_ROOT = modMain.ROOT_KEY
        Galtarix.Locator.modInfo.HKLM_REG_KEY_LANGUAGES = REG_ROOT & "\Languages"
        REG_SEC_SETTINGS = "Settings"

        Galtarix.Shared.InitAppInfo(m_IOEM.MsgBoxTitle, Galtarix.Mailroom.Common.GetWebHelpRegistryPath(m_IOEM.RegSection), "HelpRootPath")
        Galtarix.Recognizer.Main.RegSection = REG_ROOT & "\Recognizers"

        Dim strCommand As String

        strCommand = Command()
        ' Quotes are removed, and "/NoBoost" is removed in any case. The rest, taken whole, is the
        ' project file. For example, `"C:\P\x" /NoBoost` gives `C:\P\x ` with a trailing space.
        ' With no arguments, ProjectFilename is left as it was.
        strCommand = Replace(strCommand, """", "", , , vbBinaryCompare)
        strCommand = Replace(strCommand, "/NoBoost", "", , , vbTextCompare)
        If (Len(strCommand) > 0) Then
            pfrmMain.ProjectFilename = strCommand
        End If

        Try
            Application.Run(pfrmMain)

        Catch ex As Exception
            ' Exceptions raised while the application is closing are dropped.
            If g_ClosingApplication = False Then
                dlgErrorMessage.ShowErrorEx(ex, "", "", False)
            End If
        End Try
        pfrmMain = Nothing
        Galtarix.Shared.Culture.UninitializeCulture()
    End Sub

    ''' <summary>
    ''' Runs the same checks as Launch, but creates no window and starts no message loop. It returns
    ''' False at the first failed check.
    ''' </summary>
    Public Shared Function LaunchWPF() As Boolean

        Try
            Galtarix.Shared.Culture.InitializeCulture(modMain.ROOT_KEY)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Dim sLaunch As String
        sLaunch = System.Reflection.Assembly.GetExecutingAssembly().Location
        Dim strOEMPath As String = sLaunch.Substring(0, sLaunch.LastIndexOf("\"c))

        If (System.IO.File.Exists(strOEMPath & "\Galtarix.OEM.Product.dll") = False) Then
            MessageBox.Show(String.Format(m_oResMgr.GetString("ErrorGaltarixOEMProductDllMissing"), "Galtarix.OEM.Product", strOEMPath), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        Dim oOEMInfo As OEMInfo

        oOEMInfo = New OEMInfo()

        Try
            m_IOEM = oOEMInfo.InitProjectBuilderResources(strOEMPath)
        Catch ex As System.Exception
            MessageBox.Show(m_oResMgr.GetString("ErrorStartingApplication") & vbCrLf & ex.Message & vbCrLf & m_oResMgr.GetString("ErrorContactYourAdministrator"), "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

        If (Not m_IOEM.ProjectBuilderType = Galtarix.OEM.ProjectBuilderTypes.Cascade) Then
            Dim oRegLic As New clsRegLic

            oRegLic.Init(m_IOEM)

            If (Not oRegLic.LoadLic(True)) Then Return False
        End If

        'check license
        If (m_IOEM Is Nothing) Then
            MessageBox.Show(m_oResMgr.GetString("ErrorStartingApplicationOEM"), m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        If (m_IOEM.License.IsExpired(False)) Then
            MessageBox.Show(m_oResMgr.GetString("ErrorStartingApplicationLicenseIsExpired"), m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        If (InitComponent_Licensing() = False) Then
            MessageBox.Show(m_oResMgr.GetString("ErrorStartingApplication"), m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        m_IOEM.ShowSplash()

        REG_ROOT = modMain.ROOT_KEY
        Galtarix.Locator.modInfo.HKLM_REG_KEY_LANGUAGES = REG_ROOT & "\Languages"
        REG_SEC_SETTINGS = "Settings"

        Galtarix.Shared.InitAppInfo(m_IOEM.MsgBoxTitle, Galtarix.Mailroom.Common.GetWebHelpRegistryPath(m_IOEM.RegSection), "HelpRootPath")
        Galtarix.Recognizer.Main.RegSection = REG_ROOT & "\Recognizers"

        ' Lets other components resolve the product object through the ServiceLocator once startup
        ' succeeds.
        Galtarix.Mailroom.Shared.Classes.ServiceLocator.AddService(Of IOEM_ProjectBuilder)(m_IOEM)

        Return True

    End Function

    ''' <summary>
    ''' Shows an exception of the UI thread in the error dialog; Abort there ends the designer.
    ''' </summary>
    Friend Class CustomExceptionHandler

        Public Sub OnThreadException(ByVal sender As System.Object, ByVal t As System.Threading.ThreadExceptionEventArgs)
            If Galtarix.Shared.dlgErrorMessage.ShowErrorEx(t.Exception) = DialogResult.Abort Then
                Application.Exit()
            End If
        End Sub

    End Class

End Class
