Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc

''' <summary>
''' The designer's test validation of a batch: the batch tree on the left, the validation of the selected document
''' (its class's fields, ctlValidation) on the right. Init, then the Select... calls, then ShowDialog; the selection
''' when the window closes is kept for GetLastSelected.
''' </summary>
Public Class frmValidateFolder
    Inherits System.Windows.Forms.Form

    Private ReadOnly SplitContainer1 As New SplitContainer
    Private WithEvents BatchView1 As New BatchView
    Private WithEvents CtlValidation1 As New ctlValidation

    Private m_oProject As CscProject
    Private m_oXRootFolder As CscXFolder
    Private m_nInstanceID As Integer
    Private m_nGlobalDocIndex As Integer = -1
    Private m_nPageIndex As Integer = 0
    Private m_nGlobalFolderIndex As Integer = -1
    Private m_eLastSelectedOT As Mailroom.Common.BatchEditing.ObjectType
    Private m_nLastSelectedGI As Integer
    Private m_nLastSelectedPI As Integer

    Public Property RegRoot As String = "SOFTWARE\Galtarix\Transformation\4.0"
    Public Property RegSection As String = "Settings"

    Public Sub New()
        SplitContainer1.Dock = DockStyle.Fill
        SplitContainer1.FixedPanel = FixedPanel.Panel1
        BatchView1.Dock = DockStyle.Fill
        CtlValidation1.Dock = DockStyle.Fill
        SplitContainer1.Panel1.Controls.Add(BatchView1)
        SplitContainer1.Panel2.Controls.Add(CtlValidation1)
        Controls.Add(SplitContainer1)
        Size = New Size(1000, 700)
        StartPosition = FormStartPosition.Manual
        ShowInTaskbar = False
    End Sub

    Public Property SplitterDistance() As Integer
        Get
            Return SplitContainer1.SplitterDistance
        End Get
        Set(ByVal Value As Integer)
            If Value > 0 Then SplitContainer1.SplitterDistance = Value
        End Set
    End Property

    ''' <summary>The batch view's root folder.</summary>
    Public ReadOnly Property XRootFolder() As CscXFolder
        Get
            Return BatchView1.XRootFolder()
        End Get
    End Property

    ''' <summary>The batch and project to validate (the project's validation forms of the given instance).</summary>
    Public Sub Init(ByVal oXRootFolder As CscXFolder, ByVal oProject As CscProject, ByVal nInstanceID As Integer)
        m_oXRootFolder = oXRootFolder
        m_oProject = oProject
        m_nInstanceID = nInstanceID
        Text = Main.m_sMsgBoxTitle
    End Sub

    ''' <summary>The document to select when the window opens; the page resets to the first.</summary>
    Public Sub SelectDocument(ByVal nGlobalDocIndex As Integer)
        m_nGlobalDocIndex = nGlobalDocIndex
        m_nPageIndex = 0
    End Sub

    Public Sub SelectPage(ByVal nGlobalDocIndex As Integer, ByVal nPageIndex As Integer)
        m_nGlobalDocIndex = nGlobalDocIndex
        m_nPageIndex = nPageIndex
    End Sub

    ''' <summary>The folder to select when the window opens (when no document is to be selected).</summary>
    Public Sub SelectFolder(ByVal nGlobalIndex As Integer)
        m_nGlobalFolderIndex = nGlobalIndex
    End Sub

    ''' <summary>The selection when the window closed.</summary>
    Public Sub GetLastSelected(ByRef eOT As Mailroom.Common.BatchEditing.ObjectType, ByRef nGlobalIndex As Integer, ByRef nPageIndex As Integer)
        eOT = m_eLastSelectedOT
        nGlobalIndex = m_nLastSelectedGI
        nPageIndex = m_nLastSelectedPI
    End Sub

    Public Sub Clear()
        CtlValidation1.Clear()
    End Sub

    Private Sub frmValidateFolder_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        BatchView1.Init(Main.m_sMsgBoxTitle)
        BatchView1.InitBatch(m_oXRootFolder, m_oProject)
        CtlValidation1.InitForInstance(m_oProject, m_nInstanceID)
        If m_nGlobalDocIndex >= 0 Then
            BatchView1.GotoDocument(m_nGlobalDocIndex)
            If m_nPageIndex > 0 Then BatchView1.GotoPage(m_nPageIndex)
        ElseIf m_nGlobalFolderIndex >= 0 Then
            BatchView1.GotoFolder(m_nGlobalFolderIndex)
        End If
    End Sub

    Private Sub frmValidateFolder_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles MyBase.FormClosing
        BatchView1.GetSelectedObject(m_eLastSelectedOT, m_nLastSelectedGI, m_nLastSelectedPI)
    End Sub

    Private Sub BatchView1_LoadDocument(ByVal oXDocInfo As CscXDocInfo) Handles BatchView1.LoadDocument
        If oXDocInfo Is Nothing Then
            CtlValidation1.Clear()
            Return
        End If
        Dim oXDoc As CscXDocument = oXDocInfo.XDocument
        CtlValidation1.ValidateDoc(If(String.IsNullOrEmpty(oXDoc.ExtractionClass), Nothing, m_oProject.get_ClassByName(oXDoc.ExtractionClass)), oXDoc)
    End Sub

End Class
