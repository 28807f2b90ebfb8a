''' <summary>
''' The constant is a fixed literal and does not follow any assembly rename.
''' </summary>
Module modMain

    ''' <summary>
    ''' Used for caption or for module identification throughout Galtarix product family 
    ''' </summary>
    Friend Const ASSEMBLY_NAME As String = "Galtarix.Capture.Server.Mailroom"

End Module
