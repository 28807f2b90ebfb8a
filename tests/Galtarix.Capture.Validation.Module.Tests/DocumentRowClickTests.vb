Imports System.Drawing
Imports System.Reflection
Imports System.Windows.Forms
Imports Galtarix.Capture.BatchData
Imports Galtarix.Capture.Validation.Module
Imports Galtarix.Cascade.XDoc

' 090's batch tree clicked by the user: a document's row.
Partial Public Class ValidationModuleTests

    ''' <summary>A click on the second document's row loads it on its first page, to which the window moves.</summary>
    <Fact>
    Public Sub ADocumentsRowClicked_IsLoadedOnItsFirstPage()
        ScannedBatch("Easter")
        Using manager As ACBatchManager = LoggedIn()
            Dim window As frmValidation = ShowWindow(manager)
            Try
                Dim view As TreeView = Tree(window).Controls.OfType(Of TreeView)().Single()
                Dim row As TreeNode = view.Nodes(0).Nodes.Cast(Of TreeNode)().Single(Function(node) DirectCast(node.Tag, CscXDocInfo).GlobalIndex = 1)
                Dim at As New MouseEventArgs(MouseButtons.Left, 1, row.Bounds.X + 4, row.Bounds.Y + 4, 0)
                GetType(Control).GetMethod("OnMouseDown", Hidden).Invoke(view, {at})
                GetType(Control).GetMethod("OnMouseUp", Hidden).Invoke(view, {at})

                Assert.Equal(1, Tree(window).XDocInfo.GlobalIndex)
                Assert.True(Tree(window).IsPageSelected)
                Assert.Equal(0, Tree(window).PageIndex)
            Finally
                window.Close()
            End Try
        End Using
    End Sub

End Class
