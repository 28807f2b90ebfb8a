''' <summary>
''' Shares the single key string TRAINING_DOCUMENT_USED_KEY as a compile-time constant.
''' </summary>
Public Class TrainingConstants
    Public Const TRAINING_DOCUMENT_USED_KEY As String = "KTM_TRAINING_DOCUMENT_USED"
End Class
