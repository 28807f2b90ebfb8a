' Loads OEM verification resources from the folder that holds the running assembly when the class
' is constructed, and exposes them through IOemization. Branding, licensing, splash and about
' calls are passed straight to that loaded object. Help calls go through a separate Help instance,
' built from the same object's shortcut name and default help root plus a path function supplied
' by the caller.
Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports Galtarix.OEM
Imports Galtarix.Transformation.Shared

Public Class Oemization
   Implements IOemization
   ''' <summary>
   ''' Stays empty until SetPrivateFolder is called, and PrivateFolder returns it unchanged.
   ''' </summary>
   Private _privateFolder As String = String.Empty
   Private ReadOnly _help As Galtarix.Transformation.Shared.Help
   Private _OemVerification As IOEM_Verification

   Public Sub SetPrivateFolder(ByVal folderName As String)
      _privateFolder = folderName
   End Sub

   Public Sub New(getHelpPathFunc As Func(Of String))
      ' Takes the directory of the executing assembly file, so resources are found beside this
      ' module rather than in the process's working directory.
      Dim assemblyPath As String = New FileInfo(Assembly.GetExecutingAssembly().Location).DirectoryName
      Dim info As New OemInfo()
      _OemVerification = info.InitVerificationResources(assemblyPath, True)

      _help = New Galtarix.Transformation.Shared.Help(OemVerification.ModuleShortcutName, OemVerification.DefaultRootHostedHelp, getHelpPathFunc)
   End Sub

   Public ReadOnly Property OemVerification() As IOEM_Verification
      Get
         Return _OemVerification
      End Get
   End Property

   Public ReadOnly Property License() As Licensing Implements IOemization.License
      Get
         Return _OemVerification.License
      End Get
   End Property

   Public ReadOnly Property ModuleName() As String Implements IOemization.ModuleName
      Get
         Return _OemVerification.ModuleName
      End Get
   End Property

   Public ReadOnly Property ProductGaltarixVersion() As String Implements IOemization.ProductGaltarixVersion
      Get
         Return _OemVerification.ProductGaltarixVersion
      End Get
   End Property

   Public ReadOnly Property IntegratorName() As String _
      Implements IOemization.IntegratorName
      Get
         Return _OemVerification.IntegratorName
      End Get
   End Property

   Public ReadOnly Property PlatformName() As String _
      Implements IOemization.PlatformName
      Get
         Return _OemVerification.PlatformName
      End Get
   End Property

   Public ReadOnly Property ProductName() As String _
      Implements IOemization.ProductName
      Get
         Return _OemVerification.ProductName
      End Get
   End Property

   Public ReadOnly Property ShowLanguageLink() As Boolean _
      Implements IOemization.ShowLanguageLink
      Get
         Return _OemVerification.ShowLanguageLink
      End Get
   End Property

   Public ReadOnly Property ModuleShortcutName As String Implements IOemization.ModuleShortcutName
      Get
         Return _OemVerification.ModuleShortcutName
      End Get
   End Property

   Public ReadOnly Property MsgBoxTitle As String Implements IOemization.MsgBoxTitle
      Get
         Return _OemVerification.MsgBoxTitle
      End Get
   End Property

   Public ReadOnly Property PrivateFolder As String Implements IOemization.PrivateFolder
      Get
         Return _privateFolder
      End Get
   End Property

   Public ReadOnly Property RegRoot As String Implements IOemization.RegRoot
      Get
         ' A fixed path that does not depend on the loaded OEM resources, so every integrator uses
         ' the same registry root.
         Return "SOFTWARE\Galtarix\Transformation\4.0\Verification"
      End Get
   End Property

   Public Sub HideSplash() Implements IOemization.HideSplash
      _OemVerification.HideSplash()
   End Sub

   Public Sub ShowAbout(ByVal owner As Form) Implements IOemization.ShowAbout
      _OemVerification.ShowAbout(owner)
   End Sub

   Public Sub ShowHelp(Optional topicId As Integer = 0) Implements IOemization.ShowHelp
      ' The default topic 0 is passed to Help.Show without change.
      _help.Show(topicId)
   End Sub

   Public Sub ShowSplash() Implements IOemization.ShowSplash
      _OemVerification.ShowSplash()
   End Sub

End Class
