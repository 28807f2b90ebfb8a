Imports Galtarix.Cascade.Project
Imports Galtarix.OEM

''' <summary>
''' The designer's globals: the product's OEM object and the main window that clsAppStarter sets,
''' the registry root, the closing flag, the sources the document viewer shows, and the helpers
''' that the main window and its controls call through modMain.
''' </summary>
Public Module modMain

    ''' <summary>
    ''' The registry root of the designer's settings (HKCU/HKLM), read before the OEM object is loaded.
    ''' </summary>
    ' The mouse buttons of the tree grids' events, and the drop effect that refuses a drop.
    Public Const MPSBtnLeft As Integer = Galtarix.Memphis.TreeGrid.ButtonConstants.LeftButton
    Public Const MPSBtnRight As Integer = Galtarix.Memphis.TreeGrid.ButtonConstants.eButtonRight
    Public Const DROPEFFECT_NONE As Integer = 0

    Public Const ROOT_KEY As String = Galtarix.Mailroom.Common.modMain.REG_ROOT_TRANSFORMATION

    Public m_IOEM As IOEM_ProjectBuilder
    Friend pfrmMain As frmMain
    ''' <summary>
    ''' Set while the main window closes; exceptions raised then are not shown.
    ''' </summary>
    Public g_ClosingApplication As Boolean = False

    ''' <summary>
    ''' The back colour of tree rows that are not highlighted.
    ''' </summary>
    Public ReadOnly HilightBackColorOff As System.Drawing.Color = System.Drawing.SystemColors.Window

    ''' <summary>
    ''' Where the document that the viewer shows comes from.
    ''' </summary>
    Public Enum DocViewerSource
        DocViewerFromSelection
        DocViewerFromTrainset
        DocViewerFromXFolder
        DocViewerFromMyNewSamples
        DocViewerFromExtrationTrainset
    End Enum

    Public Sub ShowHelp(ByVal nContextId As Integer)
        Galtarix.Shared.modHelp.ShowWebHelp(nContextId, "ProjectBuilder", Galtarix.Mailroom.Common.modMain.GetWebHelpRegistryPath(m_IOEM.RegSection), "HelpRootPath", m_IOEM.MsgBoxTitle)
    End Sub

    ''' <summary>
    ''' True when oClass is oParent itself or one of its sub-classes.
    ''' </summary>
    Public Function IsChild(ByVal oParent As CscClass, ByVal oClass As CscClass) As Boolean
        Dim oCur As CscClass = oClass
        Do While oCur IsNot Nothing
            If oCur.Name = oParent.Name Then Return True
            oCur = oCur.ParentClass
        Loop
        Return False
    End Function

    ''' <summary>
    ''' Copies the classification result of the node's XDoc into the node's classification result.
    ''' </summary>
    Public Sub CopyClsResult(ByVal oProject As CscProject, ByVal oDocNode As CscDocNode, ByVal oXDocNode As CscXDocNode)
        If oXDocNode Is Nothing OrElse oXDocNode.XDoc Is Nothing OrElse oXDocNode.XDoc.ClassificationResult Is Nothing Then Exit Sub
        Dim oResult As CscResult = oDocNode.GetResult(oProject.ClsResultRepTag)
        If oResult Is Nothing Then Exit Sub
        oResult.LoadFromXmlString(oXDocNode.XDoc.ClassificationResult.SaveAsXmlString())
    End Sub

End Module
