' Stand-in for the maker's Galtarix.Validation.modHelpers: colours in the registry, as "R,G,B" (alpha is not kept).
Imports Galtarix.Transformation.Shared.Registry

Public Module modHelpers

    ''' <summary>The colour stored under the value name, or the default where none (or no "R,G,B") is stored.</summary>
    Public Function LoadColorValue(ByVal eRoot As eRegistryRoot, ByVal sKey As String, ByVal sValueName As String, ByVal oDefault As Color) As Color
        Dim sValue As String = RegistryAccessor.Instance.GetValue(eRoot, sKey, sValueName, oDefault.R & "," & oDefault.G & "," & oDefault.B)
        Dim aParts As String() = sValue.Split(","c)
        If aParts.Length <> 3 Then Return oDefault
        Return Color.FromArgb(CInt(aParts(0)), CInt(aParts(1)), CInt(aParts(2)))
    End Function

    Public Sub SaveColorValue(ByVal eRoot As eRegistryRoot, ByVal sKey As String, ByVal sValueName As String, ByVal oValue As Color)
        RegistryAccessor.Instance.SetValue(eRoot, sKey, sValueName, oValue.R & "," & oValue.G & "," & oValue.B)
    End Sub

End Module
