''' <summary>
''' Data holder that ties a page to its document by global document index and file names.
''' </summary>
Public Class PageInfo
   Public GlobalDocIndex As Integer
   Public DocFilename As String
   Public PageIndex As Integer
   Public PageFilename As String
   Public DocPageCount As Integer
End Class
