Public Enum eFieldSource
    Extraction = 0
    XDoc = 1
End Enum

''' <summary>
''' Values are explicit and 1 is undefined, so stored numbers must keep these values.
''' </summary>
Public Enum DocumentSource
    None = 0
    OnlineLearning = 2
    Testing = 3
End Enum

Public Enum DocumentType
    TrainDocument = 0
    TestDocument = 1
    TemplateDocument = 2
    Unknown = 3
    ''' <summary>A document whose last validation message its key/value pairs keep; the document editor shows it.</summary>
    DEDTST = 4
End Enum
