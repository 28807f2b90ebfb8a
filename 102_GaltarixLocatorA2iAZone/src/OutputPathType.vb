''' <summary>
''' What an A2iA output path of a custom sub-field gives: its value, its location or its confidence.
''' </summary>
Public Enum OutputPathType
    Value
    Location
    Confidence
End Enum
