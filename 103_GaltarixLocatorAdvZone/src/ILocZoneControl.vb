''' <summary>
''' Contract for a zone editor control that can be activated, refreshed and saved.
''' </summary>
Public Interface ILocZoneControl
    Event Modified()
    Sub InitialUpdate()
    Sub UpdateControls()
    Sub Activate(ByVal activate As Boolean)
    Sub Save()
End Interface
