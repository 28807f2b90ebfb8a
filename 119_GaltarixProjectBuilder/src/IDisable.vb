''' <summary>
''' Requires implementers to supply parameterless Enable and Disable subroutines that return
''' nothing.
''' </summary>
Public Interface IDisable
    Sub Enable()
    Sub Disable()
End Interface
