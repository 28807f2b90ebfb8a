' Wraps one folder-class data element. The constructor copies its name, description and script
' name into read-only fields and builds a name-keyed list of ACIndexFieldDefinition objects from
' the IndexFieldDefinitions child, so these stay readable after Dispose. GetCSSValue, SetCSSValue
' and DataElement all work on the live element instead. They must therefore be used before Dispose
' releases that element and sets it to Nothing.
Option Explicit On


' Class is not thread safe.
''' <summary>
''' Folder Class attributes
''' </summary>
Public Class ACFolderClass
  Implements IDisposable
  Private _disposed As Boolean = False

  Public Const XML_NAME As String = "FolderClass"
  Public Const XML_COLLECTION As String = "FolderClasses"

  Public Const ATTRIBVAL_NAME As String = "Name"
  Public Const ATTRIBVAL_DESCRIPTION As String = "Description"
  Public Const ATTRIBVAL_SCRIPT_NAME As String = "ScriptName"

  Private _folderClassElement As DBLiteOpt.ACDataElement
  Private ReadOnly _name As String
  Private ReadOnly _description As String
  Private ReadOnly _scriptName As String

  Private _indexFieldDefinitions As Galtarix.Shared.DiagnosticSortedList(Of String, ACIndexFieldDefinition)

  Public Sub New(oFolderElement As DBLiteOpt.ACDataElement)
    MyBase.New()
    ' Assigned first because the attribute reads and InitializeFields below both use it.
    _folderClassElement = oFolderElement

    _name = _folderClassElement.Item(ATTRIBVAL_NAME)
    _description = _folderClassElement.Item(ATTRIBVAL_DESCRIPTION)
    _scriptName = _folderClassElement.Item(ATTRIBVAL_SCRIPT_NAME)

    InitializeFields()

    Galtarix.Mailroom.Logger.BatchLogger.LogDebug("ACFolderClass", "CTOR",
      String.Format("Name: {0};Description: {1};ScriptName: {2}",
        _name, _description, _scriptName))
  End Sub

  Public Sub Dispose() Implements IDisposable.Dispose
    Dispose(True)
    GC.SuppressFinalize(Me)
  End Sub

  Private Sub Dispose(disposing As Boolean)
    If Not _disposed Then
      ' Guarded by _disposed, so repeated Dispose calls release the element only once.
      If _folderClassElement IsNot Nothing Then
        System.Runtime.InteropServices.Marshal.ReleaseComObject(_folderClassElement)
        _folderClassElement = Nothing
      End If
      _disposed = True
    End If
  End Sub

  Private Sub InitializeFields()

  Galtarix.Mailroom.Logger.BatchLogger.LogDebug("ACFolderClass", "InitializeFields", "Initializing Fields")
    _indexFieldDefinitions = New Galtarix.Shared.DiagnosticSortedList(Of String, ACIndexFieldDefinition)
    Dim _fieldDefElements As DBLiteOpt.ACDataElement = _folderClassElement.FindChildElementByName("IndexFieldDefinitions")
    Dim _fieldDefElementCollection As DBLiteOpt.ACDataElementCollection = _fieldDefElements.FindChildElementsByName("IndexFieldDefinition")

    Dim iCounter, iCount As Integer
    Dim fieldElement As DBLiteOpt.ACDataElement
    ' The count is read once, before the loop. The loop then indexes from 1 to that count,
    ' treating the collection as one-based.
    iCount = _fieldDefElementCollection.Count
    For iCounter = 1 To iCount
      fieldElement = _fieldDefElementCollection(iCounter)
      Dim oFieldDefinition As New ACIndexFieldDefinition(fieldElement)
      ' Keys each definition by its Name; GetFields returns this same list instance, not a copy.
      _indexFieldDefinitions.Add(oFieldDefinition.Name, oFieldDefinition)
    Next
  End Sub

  Public Function GetFields() As Galtarix.Shared.DiagnosticSortedList(Of String, ACIndexFieldDefinition)
    Return _indexFieldDefinitions
  End Function

  Public ReadOnly Property Name() As String
    Get
      Return _name
    End Get
  End Property

  Public ReadOnly Property Description() As String
    Get
      Return _description
    End Get
  End Property

  Public ReadOnly Property ScriptName() As String
    Get
      Return _scriptName
    End Get
  End Property

  Public ReadOnly Property DataElement() As DBLiteOpt.ACDataElement
    Get
      Return _folderClassElement
    End Get
  End Property

  Public Function GetCSSValue(cssName As String) As String
    Return modXML.GetCSSValue(_folderClassElement, modXML.CSSType.cssFolderClass, cssName)
  End Function

  Public Sub SetCSSValue(cssName As String, value As String)
    ' Writes through modXML to the wrapped element. Name, Description and ScriptName were cached
    ' at construction and do not change when a value is set here.
    modXML.SetCSSValue(_folderClassElement, modXML.CSSType.cssFolderClass, cssName, value)
  End Sub
End Class
