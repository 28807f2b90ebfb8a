' Reads the server's Config\ACConfig.xml once, in the constructor, and exposes retry,
' configuration-set, open-batch-window and service-credential settings as read-only properties.
' Each setting starts from a built-in default and is overwritten only when its element and
' attribute are present. All reading happens inside one Try block. Any exception, such as a
' missing file or a missing Retry attribute, stops the parse, forces ReliableFileSystem to False
' and leaves every setting not yet read at its default.
Imports System.IO
Imports System.Xml

Public Class ACConfig

  Private Const ACCONFIG_XML As String = "ACConfig.xml"
  Private Const AC_CONFIG_FOLDER As String = "Config"

  Private ReadOnly _configFilename As String
  Private ReadOnly _configPath As String
  Private ReadOnly _reliableFileSystem As Boolean
  Private ReadOnly _maxRetrySeconds As Integer = 120
  Private ReadOnly _milliSecondsBetweenTries As Integer = 500
  Private ReadOnly _activeConfigurationSet As String = String.Empty
  Private ReadOnly _hideDocAndPageCountInBatchOpenWindow As Boolean = True
  Private ReadOnly _shareCredentialsForServices As Boolean = True

  Public Sub New(sServerPath As String)
    MyBase.New()
    Dim oConfigFile As New XmlDocument
    Dim iCount1, iCount2 As Integer
    Dim oChild As XmlNode
    Dim aChilds, oChildList As XmlNodeList
    Dim childlistnode As XmlNode
    Dim oAttribute As XmlNode
    Dim attrCollection As XmlAttributeCollection

    ' For a server path of C:\Capture this gives C:\Capture\Config and a file name of
    ' C:\Capture\Config\ACConfig.xml.
    _configPath = sServerPath & "\" & AC_CONFIG_FOLDER
    _configFilename = _configPath & "\" & ACCONFIG_XML

    Galtarix.Mailroom.Logger.BatchLogger.LogDebug("ACConfig", "CTOR", String.Format("Configuration file name: {0}", _configFilename))

    Try
      ' With no resolver, Load does not fetch external DTDs or entities that the document
      ' references.
      oConfigFile.XmlResolver = Nothing
      oConfigFile.Load(_configFilename)
      ' GetElementsByTagName searches all descendants, so a ReliableFileSystem element anywhere
      ' below the root turns the flag on, whatever it contains.
      oChildList = oConfigFile.DocumentElement.GetElementsByTagName("ReliableFileSystem")
      If oChildList.Count > 0 Then
        _reliableFileSystem = True
        For iCount1 = 0 To oChildList.Count - 1
          childlistnode = oChildList.Item(iCount1)
          aChilds = childlistnode.ChildNodes
          For iCount2 = 0 To aChilds.Count - 1
            oChild = aChilds.Item(iCount2)
            Select Case oChild.Name
              Case "Retry"
                attrCollection = oChild.Attributes
                oAttribute = attrCollection.GetNamedItem("MaxRetrySeconds")
                ' Both attributes are required once a Retry element exists. GetNamedItem returns
                ' Nothing for a missing one, and reading Value then throws into the Catch. When
                ' there are several Retry elements, the last one read wins.
                _maxRetrySeconds = CInt(oAttribute.Value)
                oAttribute = attrCollection.GetNamedItem("MilliSecondsBetweenTries")
                _milliSecondsBetweenTries = CInt(oAttribute.Value)
            End Select
          Next
        Next
      Else
        _reliableFileSystem = False
      End If

      ' These XPath expressions are absolute, so they match only when the root element is named
      ' ACConfig.
      oChild = oConfigFile.DocumentElement.SelectSingleNode("/ACConfig/Transformation/ConfigurationSet")
      If oChild IsNot Nothing Then
        oAttribute = oChild.Attributes.GetNamedItem("Name")
        If oAttribute IsNot Nothing Then
          _activeConfigurationSet = oAttribute.Value
        End If
      End If

      ' Only the module entry whose ModuleId is the literal "*" is read. "1" gives True, any other
      ' value that is present gives False, and a missing element or attribute keeps the default
      ' True.
      oChild = oConfigFile.DocumentElement.SelectSingleNode("/ACConfig/Transformation/Modules/Module[@ModuleId=""*""]/OpenBatchWindow")
      If oChild IsNot Nothing Then
        oAttribute = oChild.Attributes.GetNamedItem("HideDocAndPageCount")
        If oAttribute IsNot Nothing Then
          _hideDocAndPageCountInBatchOpenWindow = (oAttribute.Value = "1")
        End If
      End If

      oChild = oConfigFile.DocumentElement.SelectSingleNode("/ACConfig/Transformation/Services")
      If oChild IsNot Nothing Then
        oAttribute = oChild.Attributes.GetNamedItem("ShareCredentials")
        If oAttribute IsNot Nothing Then
          ' Same rule as above: "1" enables, other present values disable, and absence keeps True.
          _shareCredentialsForServices = (oAttribute.Value = "1")
        End If
      End If
    Catch ex As Exception
      _reliableFileSystem = False
    End Try
    Galtarix.Mailroom.Logger.BatchLogger.LogDebug("ACConfig", "CTOR", String.Format("Reliable file system: {0}", _reliableFileSystem))
  End Sub

  Public ReadOnly Property ReliableFileSystem() As Boolean
    Get
      Return _reliableFileSystem
    End Get
  End Property

  Public ReadOnly Property MaxRetrySeconds() As Integer
    Get
      Return _maxRetrySeconds
    End Get
  End Property

  Public ReadOnly Property MilliSecondsBetweenTries() As Integer
    Get
      Return _milliSecondsBetweenTries
    End Get
  End Property

  Public ReadOnly Property ConfigFilename() As String
    Get
      Return _configFilename
    End Get
  End Property

  Public ReadOnly Property ConfigPath() As String
    Get
      Return _configPath
    End Get
  End Property

  Public ReadOnly Property ActiveConfigurationSet() As String
    Get
      Return _activeConfigurationSet
    End Get
  End Property

  Public ReadOnly Property HideDocAndPageCountInBatchOpenWindow() As Boolean
    Get
      Return _hideDocAndPageCountInBatchOpenWindow
    End Get
  End Property
  Public ReadOnly Property ShareCredentialsForServices() As Boolean
    Get
      Return _shareCredentialsForServices
    End Get
  End Property
End Class
