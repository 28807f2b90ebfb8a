''' <summary>
''' Holds a server name and port that can be turned into a "name:port" string by Encode and read
''' back from one by Parse, while ToString shows only the name. Parse throws unless the string
''' contains exactly one colon. A port that is not a valid unsigned integer leaves ServerPort
''' unchanged, which is zero for a newly built item.
''' </summary>
Public Class ServerItem
    Public ServerName As String
    Public ServerPort As UInteger

    Sub New(strEncodedArg As String)
        Parse(strEncodedArg)
    End Sub

    Sub New(strServerName As String, nServerPort As UInteger)
        Me.ServerName = strServerName
        Me.ServerPort = nServerPort
    End Sub

    Public Overrides Function ToString() As String
        Return ServerName
    End Function

    Public Function Encode() As String
        Dim strEncoding As String = ServerName + ":" + ServerPort.ToString()
        Return strEncoding
    End Function

    Public Sub Parse(value As String)
        Dim parsingResult As String() = value.Split(New Char() {":"c})
        If (parsingResult.GetLength(0) <> 2) Then
            Throw New Exception("Invalid ServerItem in ServerItem.Parse function")
        End If
        Me.ServerName = parsingResult(0)
        Dim serverPort As UInteger
        If UInteger.TryParse(parsingResult(1), serverPort) Then
            Me.ServerPort = serverPort
        End If
    End Sub

End Class
