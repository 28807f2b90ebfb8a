' Holds one format definition's settings as public fields. Init fills them by copying each setting
' from a CscFormatDefinition, one field per property.
Imports Galtarix.Cascade.FormatLoc

Public Class FormatDefinition
    ''' <summary>
    ''' Defaults to True, so a definition never passed to Init counts as in use. Init overwrites it
    ''' with Enabled.
    ''' </summary>
    Public Use As Boolean = True
    Public FormatExpression As String = String.Empty
    Public FormatType As CscFormatDefinitionType
    Public IgnoreCase As Boolean
    Public WholeWord As Boolean
    Public Description As String
    Public IgnoreChars As String
    Public IgnoreBlanks As Boolean
    Public SearchExact As Boolean

    ''' <summary>
    ''' The argument must not be Nothing, because its first property read would then throw.
    ''' </summary>
    Sub Init(ByVal cscFormatDefinition As CscFormatDefinition)
        Use = cscFormatDefinition.Enabled
        FormatExpression = cscFormatDefinition.FormatExpression
        FormatType = cscFormatDefinition.FormatType
        IgnoreCase = cscFormatDefinition.IgnoreCase
        WholeWord = cscFormatDefinition.WholeWord
        Description = cscFormatDefinition.Description
        IgnoreChars = cscFormatDefinition.IgnoreChars
        IgnoreBlanks = cscFormatDefinition.IgnoreBlanks
        SearchExact = cscFormatDefinition.SearchExact
    End Sub

End Class
