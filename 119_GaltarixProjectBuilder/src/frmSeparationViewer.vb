Imports Galtarix.Cascade.Project

''' <summary>
''' Shows how a document was separated: each page of the XDoc with the class its page result gives. Selecting a
''' page raises PageChanged so that the document viewer shows that page.
''' </summary>
Public Class frmSeparationViewer
    Inherits System.Windows.Forms.Form

    Public Event PageChanged(ByVal Index As Integer)

    Private ReadOnly m_List As New ListView

    Public Sub New()
        m_List.Dock = DockStyle.Fill
        m_List.View = View.Details
        m_List.FullRowSelect = True
        m_List.HideSelection = False
        m_List.MultiSelect = False
        m_List.Columns.Add(frmSeparationBenchmark_lng.columnPageCount, 80)
        m_List.Columns.Add(frmSeparationBenchmark_lng.columnClass, 200)
        AddHandler m_List.SelectedIndexChanged, AddressOf List_SelectedIndexChanged
        Controls.Add(m_List)
        FormBorderStyle = FormBorderStyle.SizableToolWindow
        ShowInTaskbar = False
        Size = New Size(320, 400)
    End Sub

    ''' <summary>
    ''' Lists the pages of xDoc with their classes (by the project's class IDs) and shows the window beside oOwner.
    ''' </summary>
    Public Sub Display(ByVal oProject As CscProject, ByVal xDoc As Galtarix.Cascade.XDoc.CscXDocument, ByVal oOwner As IWin32Window)
        m_List.Items.Clear()
        For i As Integer = 0 To xDoc.CDoc.Pages.Count - 1
            Dim sClass As String = ""
            Dim oResult = xDoc.CDoc.Pages.ItemByIndex(i).ClassificationResult
            If oResult IsNot Nothing Then
                Dim nClassId As Integer = oResult.FinalClassId(0)
                Dim oClass As CscClass = If(nClassId > 0, oProject.ClassByID(nClassId), Nothing)
                If oClass IsNot Nothing Then sClass = oClass.Name
            End If
            m_List.Items.Add(New ListViewItem(New String() {CStr(i + 1), sClass}))
        Next
        If Not Visible Then Show(oOwner)
    End Sub

    Private Sub List_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        If m_List.SelectedIndices.Count = 1 Then RaiseEvent PageChanged(m_List.SelectedIndices(0))
    End Sub

End Class
