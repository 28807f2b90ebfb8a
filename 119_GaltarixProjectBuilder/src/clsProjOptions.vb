' Holds project option strings and stores them in a CscXmlNode. SaveXML writes ProjName and
' ProjRefsetPath as child nodes, and LoadXML reads them back. ProjBasePath and ProjLearnsetPath
' are never written; the learnset path is derived, so ProjBasePath must be set before LoadXML.
Imports Galtarix.Cascade.Project

Friend Class clsProjOptions

    Enum eDocType
        DocTypeText = 1
        DocTypeImage = 2
        DocTypeXDoc = 3
    End Enum

    Public ProjBasePath As String
    Public ProjName As String
    Public ProjLearnsetPath As String
    Public ProjRefsetPath As String

    Public Sub SaveXML(ByRef XmlNode As CscXmlNode)

        SaveValue(XmlNode, "ProjName", ProjName)
        SaveValue(XmlNode, "ProjRefsetPath", ProjRefsetPath)
    End Sub
    Public Sub LoadXML(ByRef XmlNode As CscXmlNode)

        ' A base of "C:\Proj" gives "C:\Proj\Learn"; an empty base gives "\Learn".
        ProjLearnsetPath = ProjBasePath & "\Learn"
        ProjName = GetValue(XmlNode, "ProjName")
        ProjRefsetPath = GetValue(XmlNode, "ProjRefsetPath")

    End Sub
    Private Sub SaveValue(ByRef XmlNode As CscXmlNode, ByRef Key As String, ByRef Value As String)
        Dim XmlChildNode As CscXmlNode
        XmlChildNode = XmlNode.CreateChild(Key)
        XmlChildNode.Content = Value
    End Sub
    Private Function GetValue(ByRef XmlNode As CscXmlNode, ByRef Key As String, Optional ByRef DefValue As String = "") As String
        Dim XmlNodes As CscXmlNodes
        Dim XmlNode2 As CscXmlNode
        XmlNodes = XmlNode.FilterChildNodes(Key)
        ' Only the first child with this key counts; a missing key yields DefValue, empty by
        ' default.
        If XmlNodes.Count > 0 Then
            XmlNode2 = XmlNodes.Item(0)
            GetValue = XmlNode2.Content
        Else
            GetValue = DefValue
        End If
    End Function
    Public Sub Clear()
        ProjBasePath = ""
        ProjName = ""
        ProjLearnsetPath = ""
        ProjRefsetPath = ""
    End Sub
    Sub New()
        ' Fields start as empty strings rather than Nothing.
        Clear()
    End Sub

End Class
