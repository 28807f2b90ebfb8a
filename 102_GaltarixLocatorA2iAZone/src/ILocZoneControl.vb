''' <summary>
''' A tab of the A2iA zone locator dialog: 103's zone locator tab, which the dialog updates, activates and saves, and
''' which also asks for help.
''' </summary>
Public Interface ILocZoneControl
    Inherits Galtarix.Locator.AdvZone.ILocZoneControl

    Event ShowHelp(ByVal topicId As Integer)
End Interface
