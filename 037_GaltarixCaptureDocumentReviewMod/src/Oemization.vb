' Adapts the loaded document-review OEM resource object to IOemization, so callers get product,
' licensing, module and message-box details and can show the splash, about and help screens
' through one object. The constructor loads those resources from the executing assembly's folder.
' It then builds the help object from the module shortcut name, the default hosted-help root and
' the caller's help-path function. Most members forward straight to the resource object. The
' private folder is the only value set after construction, and the root path is a constant.
Imports System.IO

Imports Galtarix.OEM
Imports Galtarix.Transformation.Shared

Public Class Oemization
  Implements IOemization

  ''' <summary>
  ''' Stores the name exactly as given, with no checks; PrivateFolder returns an empty string until
  ''' this is called.
  ''' </summary>
  Public Sub SetPrivateFolder(ByVal folderName As String)
    _privateFolder = folderName
  End Sub

  Public Sub New(ByVal getHelpPathFunc As Func(Of String))
    ' Takes the directory of the assembly's own file, so resources are found beside the DLL
    ' whatever the current working directory is.
    Dim dllPath = New FileInfo(System.Reflection.Assembly.GetExecutingAssembly().Location).DirectoryName
    Dim oemInfo = New OemInfo()
    ' Must run before the next line, because the help object is built from values this result
    ' supplies.
    _OemDocumentReview = oemInfo.InitDocumentReviewResources(dllPath, True)
    ' The help-path function is handed on here, not called.
    _help = New Help(_OemDocumentReview.ModuleShortcutName, _OemDocumentReview.DefaultRootHostedHelp, getHelpPathFunc)
  End Sub

  Public ReadOnly Property OemDocumentReview() As IOEM_DocumentReview
    Get
      Return _OemDocumentReview
    End Get
  End Property

  Public ReadOnly Property ProductName() As String Implements IOemization.ProductName
    Get
      Return _OemDocumentReview.ProductName
    End Get
  End Property

  Public ReadOnly Property License() As Licensing Implements IOemization.License
    Get
      Return _OemDocumentReview.License
    End Get
  End Property

  Public ReadOnly Property ProductGaltarixVersion() As String Implements IOemization.ProductGaltarixVersion
    Get
      Return _OemDocumentReview.ProductGaltarixVersion
    End Get
  End Property

  Public ReadOnly Property IntegratorName() As String Implements IOemization.IntegratorName
    Get
      Return _OemDocumentReview.IntegratorName
    End Get
  End Property

  Public ReadOnly Property PlatformName() As String Implements IOemization.PlatformName
    Get
      Return _OemDocumentReview.PlatformName
    End Get
  End Property

  Public ReadOnly Property ShowLanguageLink() As Boolean Implements IOemization.ShowLanguageLink
    Get
      Return _OemDocumentReview.ShowLanguageLink
    End Get
  End Property

  Public ReadOnly Property ModuleName() As String Implements IOemization.ModuleName
    Get
      Return _OemDocumentReview.ModuleName
    End Get
  End Property

  Public ReadOnly Property ModuleShortcutName() As String Implements IOemization.ModuleShortcutName
    Get
      Return _OemDocumentReview.ModuleShortcutName
    End Get
  End Property

  Public ReadOnly Property MsgBoxTitle() As String Implements IOemization.MsgBoxTitle
    Get
      Return _OemDocumentReview.MsgBoxTitle
    End Get
  End Property

  Public ReadOnly Property PrivateFolder() As String Implements IOemization.PrivateFolder
    Get
      Return _privateFolder
    End Get
  End Property

  Public ReadOnly Property RegRoot() As String Implements IOemization.RegRoot
    Get
      Return REG_ROOT
    End Get
  End Property

  Public Sub HideSplash() Implements IOemization.HideSplash
    _OemDocumentReview.HideSplash()
  End Sub

  Public Sub ShowAbout(ByVal owner As System.Windows.Forms.Form) Implements IOemization.ShowAbout
    _OemDocumentReview.ShowAbout(owner)
  End Sub

  ''' <summary>
  ''' When no topic is given, 0 is passed to the help object.
  ''' </summary>
  Public Sub ShowHelp(Optional ByVal topicId As Integer = 0) Implements IOemization.ShowHelp
    _help.Show(topicId)
  End Sub

  Public Sub ShowSplash() Implements IOemization.ShowSplash
    _OemDocumentReview.ShowSplash()
  End Sub

  ''' <summary>
  ''' Starts empty rather than Nothing, so reading PrivateFolder before SetPrivateFolder gives an
  ''' empty string.
  ''' </summary>
  Private _privateFolder As String = String.Empty
  Private ReadOnly _help As Help
  Private _OemDocumentReview As IOEM_DocumentReview
  ''' <summary>
  ''' Fixed for every instance, and RegRoot returns it unchanged.
  ''' </summary>
  Private Const REG_ROOT As String = "SOFTWARE\Galtarix\Transformation\4.0\DocumentReview"

End Class
