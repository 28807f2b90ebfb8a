' Holds the fixed strings "1" and "0", named as the true and false values for XML text.
Option Explicit On
Option Strict On

Public Module modXML
    '---------------------------------------------------------------------------
    ' Constants
    '---------------------------------------------------------------------------
    Public Const XML_TRUE As String = "1"
    Public Const XML_FALSE As String = "0"

End Module
