''' <summary>
''' Enumeration containing document source type
''' </summary>
Public Enum eDocumentSource
    None = 0
    ''' <summary>
    ''' No member has value 1, so casting 1 gives an unnamed value.
    ''' </summary>
    OnlineLearning = 2
    Testing = 3
End Enum
