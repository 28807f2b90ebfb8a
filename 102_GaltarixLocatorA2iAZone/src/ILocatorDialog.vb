''' <summary>
''' The A2iA zone locator dialog's contract: 017's locator dialog and the members that the zone viewer calls on the
''' dialog (the dialog implements them under this name).
''' </summary>
Public Interface ILocatorDialog
    Inherits Galtarix.Locator.ILocatorDialog

    Sub UpdateZones()
    Sub BackgroundUpdated()
    Sub ModifiedFromViewer()
End Interface
