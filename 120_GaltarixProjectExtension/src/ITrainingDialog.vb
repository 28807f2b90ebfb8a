''' <summary>Interface used for connecting the main form to the training UI control.</summary>
Public Interface ITrainingDialog

    ''' <summary>Request that a specific locator be shown as active.</summary>
    ''' <remarks>
    ''' This method delegates through the training UI control as necessary to show a specific locator. This method should
    ''' change the view to the locator's nearest parent table field definition. Following that, it should redraw the controls
    ''' to show the specific locator as active.
    ''' </remarks>
    Sub ShowLocatorDialog(ByVal TableModelName As String, ByVal FieldDefName As String, ByVal LocatorName As String)

End Interface
