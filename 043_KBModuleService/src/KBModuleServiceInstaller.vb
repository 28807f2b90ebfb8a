Imports System.ComponentModel
Imports System.Configuration.Install
Imports System.ServiceProcess

<RunInstaller(True)> _
Public Class KBModuleServiceInstaller
    Inherits System.Configuration.Install.Installer

    'Required by the Visual Basic Component Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Created fresh by Init, which both Install and Uninstall call before the base class runs the
    ''' child installers.
    ''' </summary>
    Private _serviceInstaller As System.ServiceProcess.ServiceInstaller
    Private _serviceProcessInstaller As System.ServiceProcess.ServiceProcessInstaller
    ''' <summary>
    ''' When above 1, the number is appended to the service's ImagePath as an argument.
    ''' </summary>
    Private _servicenumber As Integer = 1

    ''' <summary>
    ''' Read at install time; an unset or empty variable falls back to the defaults below.
    ''' </summary>
    Private Const ENV_USERNAME = "Galtarix.Username"
    Private Const ENV_PASSWORD = "Galtarix.Password"
    Private Const ENV_DISPLAY_NAME = "Galtarix.DisplayName"
    Private Const ENV_DESCRIPTION = "Galtarix.Description"
    Private Const ENV_INTERACTIVE = "Galtarix.Interactive"
    Private Const ENV_STARTUP_TYPE = "Galtarix.StartupType"

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub 'Dispose

    'Required by the Visual Basic Component Designer
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container
    End Sub 'InitializeComponent

    Public Sub New()
        MyBase.New()

        'This call is required by the Visual Basic Component Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    Public Overrides Sub Install(ByVal stateSaver As System.Collections.IDictionary)

        ' Must run first, since the settings below are applied to the installers it creates.
        Init()

        ' KB Module must be up and running to continue processing, 
        ' which may take a long time on a slow system. 
        ' Wait a bit before continuing to give it a chance to start.
        System.Threading.Thread.Sleep(10000) ' 10 seconds...

        Dim serviceAccount As ServiceAccount
        Dim userName As String = System.Environment.GetEnvironmentVariable(ENV_USERNAME)
        Dim password As String = System.Environment.GetEnvironmentVariable(ENV_PASSWORD)
        Dim displayName As String
        Dim description As String
        Dim serviceType As String
        Dim interactive As Boolean = False
        ' Any non-empty Galtarix.Username selects a user account, with Galtarix.Password as its
        ' password.
        If Len(userName) > 0 Then
            serviceAccount = serviceAccount.User
        Else
            serviceAccount = serviceAccount.LocalSystem

            ' Desktop interaction applies only to LocalSystem. It is on when Galtarix.Interactive is
            ' unset, empty or "1", and off for any other value.
            Dim notInteractive As String = System.Environment.GetEnvironmentVariable(ENV_INTERACTIVE)
            If Len(notInteractive) = 0 OrElse notInteractive = "1" Then
                interactive = True
            End If
        End If
        displayName = System.Environment.GetEnvironmentVariable(ENV_DISPLAY_NAME)
        If Len(displayName) = 0 Then
            displayName = "Galtarix Transformation Modules Knowledge Base Learning Service"
        End If
        description = System.Environment.GetEnvironmentVariable(ENV_DESCRIPTION)
        If Len(description) = 0 Then
            description = "Processes Galtarix Capture batches and supports online learning."
        End If
        serviceType = System.Environment.GetEnvironmentVariable(ENV_STARTUP_TYPE)

        Dim serviceStartMode As ServiceStartMode
        If Len(serviceType) = 0 Then
            serviceStartMode = ServiceStartMode.Manual
        Else
            ' The value is converted as a number: "2" gives Automatic and "4" gives Disabled. A
            ' name such as "Automatic" throws here, outside the Try, and aborts the install.
            serviceStartMode = CType(serviceType, ServiceStartMode)
        End If

        Dim baseInstalled As Boolean = False
        Try
            _serviceInstaller.StartType = serviceStartMode
            _serviceProcessInstaller.Account = serviceAccount
            If serviceAccount = serviceAccount.User Then
                _serviceProcessInstaller.Password = password
                _serviceProcessInstaller.Username = userName
            End If
            _serviceInstaller.DisplayName = displayName

            'Now do the actual installation.
            MyBase.Install(stateSaver)
            baseInstalled = True

            ' Additional service installation instructions
            ' change description in registry
            Dim regKey As Microsoft.Win32.RegistryKey
            Dim subKey As Microsoft.Win32.RegistryKey
            Dim curKey As Microsoft.Win32.RegistryKey
            Dim servicesKey As Microsoft.Win32.RegistryKey

            ' The service key exists only after MyBase.Install, so the description is written
            ' afterwards under HKLM\System\CurrentControlSet\Services\<ServiceName>.
            regKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("System")
            subKey = regKey.OpenSubKey("CurrentControlSet")
            servicesKey = subKey.OpenSubKey("Services")
            curKey = servicesKey.OpenSubKey(_serviceInstaller.ServiceName, True)
            servicesKey.Close()
            subKey.Close()
            regKey.Close()

            curKey.SetValue("Description", description)
            If _servicenumber > 1 Then
                curKey.SetValue("ImagePath", curKey.GetValue("ImagePath").ToString & " " & _servicenumber.ToString)
            End If
            If serviceAccount = serviceAccount.LocalSystem Then
                If Not curKey.GetValue("Type") Is Nothing Then
                    If interactive Then
                        ' &H100 is the Windows interactive-process flag, so an own-process type of
                        ' &H10 becomes &H110.
                        curKey.SetValue("Type", CInt(curKey.GetValue("Type")) Or &H100) ' allow interaction with desktop
                    End If
                End If
            End If
            curKey.Close()
        Catch ex As Exception
            ' Errors after the base install are shown but not rethrown, so the install still
            ' returns normally even if these settings were not applied.
            Console.WriteLine("An exception was thrown during service installation:" & vbCrLf & ex.ToString())
            MsgBox("An exception was thrown during service installation:" & vbCrLf & ex.ToString())
            If Not baseInstalled Then
                Throw
            End If
        End Try

    End Sub

    Public Overrides Sub Uninstall(ByVal savedState As System.Collections.IDictionary)

        ' Rebuilds the same child installers so the base class knows which service to remove.
        Init()

        MyBase.Uninstall(savedState)

        ' Additional service uninstallation instructions (may not need to do anything here)

    End Sub

    Private Sub Init()
        _serviceInstaller = New ServiceInstaller
        _serviceProcessInstaller = New ServiceProcessInstaller

        _serviceInstaller.DisplayName = "Knowledge Base Learning Service"
        _serviceInstaller.ServiceName = "KBModule Service"
        _serviceProcessInstaller.Account = System.ServiceProcess.ServiceAccount.LocalSystem
        _serviceProcessInstaller.Password = Nothing
        _serviceProcessInstaller.Username = Nothing

        Installers.AddRange(New System.Configuration.Install.Installer() {_serviceInstaller, _serviceProcessInstaller})
    End Sub

End Class
