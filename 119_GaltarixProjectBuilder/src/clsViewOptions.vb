' Holds the settings of one view (classifier, learnset source and handling) and stores them as
' child nodes of a CscXmlNode, one child per setting named by its key. The constructor sets the
' defaults through Class_Initialize_Renamed. LoadXML falls back to them, or to fixed texts, when a
' child is missing. bUseExistingLearnset, bCreateAddClasses, Learnset and ProjectLearnPath are
' never written or read by SaveXML and LoadXML.
Imports Galtarix.Cascade.Project


Public Class clsViewOptions

    Public ViewName As String
    Public ClassifierType As String
    Public ClassifierDocType As String
    Public bUseExistingLearnset As Boolean
    Public ExistingLearnsetPath As String
    Public ExistingLearnsetFilemask As String
    Public bCreateAddClasses As Boolean
    Public bSupportLearnset As Boolean
    Public bSupportInstructions As Boolean

    ' new properties

    Public LearnsetManagement As eLSManagement
    Public LearnsetSharedView As String

    Public Enum eLSManagement
        eLSMEmpty
        eLSMCopy
        eLSMReference
        eLSMShareWithExView
    End Enum

    Public Sub SaveXML(ByRef XmlNode As CscXmlNode)
        SaveValue(XmlNode, "Name", ViewName)
        SaveValue(XmlNode, "ClassifierType", ClassifierType)
        SaveValue(XmlNode, "ClassifierDocType", ClassifierDocType)
        SaveValue(XmlNode, "ExLSPath", ExistingLearnsetPath)
        SaveValue(XmlNode, "ExLSFilemask", ExistingLearnsetFilemask)
        ' The enum is written as its number, so eLSMReference is stored as "2".
        SaveValue(XmlNode, "LSManagement", CStr(LearnsetManagement))
        SaveValue(XmlNode, "LearnsetSharedView", LearnsetSharedView)
        ' CInt(True) is -1 in Visual Basic, so True is stored as "-1" and False as "0", the same
        ' texts LoadXML uses as defaults.
        SaveValue(XmlNode, "SupportLearnset", CStr(CInt(bSupportLearnset)))
        SaveValue(XmlNode, "SupportInstructions", CStr(CInt(bSupportInstructions)))
    End Sub

    Public Sub LoadXML(ByRef XmlNode As CscXmlNode)
        ViewName = GetValue(XmlNode, "Name")
        ClassifierType = GetValue(XmlNode, "ClassifierType", "")
        ClassifierDocType = GetValue(XmlNode, "ClassifierDocType", "")
        ExistingLearnsetPath = GetValue(XmlNode, "ExLSPath", "")
        ExistingLearnsetFilemask = GetValue(XmlNode, "ExLSFilemask", "")
        ' An absent LSManagement node keeps the current value, which is the constructor's
        ' default.
        LearnsetManagement = CInt(GetValue(XmlNode, "LSManagement", CStr(CInt(LearnsetManagement))))
        LearnsetSharedView = GetValue(XmlNode, "LearnsetSharedView")
        ' The text converts implicitly to Boolean, where any nonzero number is True. A missing
        ' SupportLearnset child means True, and a missing SupportInstructions child means False.
        bSupportLearnset = GetValue(XmlNode, "SupportLearnset", "-1")
        bSupportInstructions = GetValue(XmlNode, "SupportInstructions", "0")
    End Sub

    Private Sub SaveValue(ByRef XmlNode As CscXmlNode, ByRef Key As String, ByRef Value As String)
        Dim TmpNode As CscXmlNode
        TmpNode = XmlNode.CreateChild(Key)
        TmpNode.Content = Value
    End Sub

    Private Function GetValue(ByRef XmlNode As CscXmlNode, ByRef Key As String, Optional ByRef DefValue As String = "") As String
        Dim NodeFilter As CscXmlNodes
        Dim TmpNode As CscXmlNode

        ' Only the first child named Key is read, and any later ones are ignored. An absent child
        ' returns DefValue, which is "" when none is given.
        NodeFilter = XmlNode.FilterChildNodes(Key)
        If NodeFilter.Count > 0 Then
            TmpNode = NodeFilter(0)
            GetValue = TmpNode.Content
        Else
            GetValue = DefValue
        End If
    End Function

    Private Sub Class_Initialize_Renamed()

        bUseExistingLearnset = False
        bCreateAddClasses = True

        ' New views copy the learnset by default.
        LearnsetManagement = eLSManagement.eLSMCopy

        bSupportLearnset = True
        bSupportInstructions = False
        ExistingLearnsetFilemask = "txt"

    End Sub

    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub

    ''' <summary>
    ''' A backslash is added only when ProjectLearnPath lacks one at its end, so "C:\Learn" with
    ''' ViewName "Invoices" gives "C:\Learn\Invoices".
    ''' </summary>
    Public ReadOnly Property LearnsetPath() As String
        Get
            If ProjectLearnPath.EndsWith("\") Then
                LearnsetPath = ProjectLearnPath & ViewName
            Else
                LearnsetPath = ProjectLearnPath & "\" & ViewName
            End If

        End Get
    End Property

    Public Learnset As CscFileDocSet

    Public ProjectLearnPath As String

End Class
