''' <summary>
''' Enumerates document roles as consecutive values from zero, Unknown being last.
''' </summary>
Public Enum eDocumentType
    TrainDocument = 0
    TestDocument = 1
    TemplateDocument = 2
    Unknown = 3
End Enum
