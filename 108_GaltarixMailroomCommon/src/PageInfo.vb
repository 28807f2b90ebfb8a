''' <summary>
''' Plain record of public fields: a document index and file name, a page index and file name, and a
''' page count.
''' </summary>
Public Class PageInfo
   Public m_nGlobalDocIndex As Integer
   Public m_sDocFilename As String
   Public m_nPageIndex As Integer
   Public m_sPageFilename As String
   Public DocPageCount As Integer
End Class
