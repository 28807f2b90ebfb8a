Imports Galtarix.Cascade.AdvZoneLoc
Imports Galtarix.Cascade.Project

''' <summary>
''' The zone locator dialog's contract: 017's locator dialog and the members that the zone viewer, the zone
''' settings and the tabs call on the dialog (the dialog implements them under this name).
''' </summary>
Public Interface ILocatorDialog
    Inherits Galtarix.Locator.ILocatorDialog

    Sub OnWebHelp(topicId As Integer)
    Sub UpdateZones(onlyRegChanged As Boolean, forceUpdate As Boolean)
    Overloads Sub SetDocNode(docNode As CscDocNode, isSample As Boolean, initIsReference As Boolean)
    Function GetSamplePath(id As Integer) As String
    Function GetRecogProfile(recogProfileId As Integer) As Galtarix.Memphis.FR.IMpsRecogProfile
    Sub AdjustSubfieldName(zone As CscAdvZoneLocZone, zoneNameOld As String)
    Function PageToInt(xDoc As Galtarix.Cascade.XDoc.CscXDocument, mp As Integer) As Integer
    Function PageToString(mp As Integer) As String
    Function PageToStringGUI(mp As Integer) As String
    Sub DisplaySample(isSample As Boolean, position As Integer)
    Function AskForDeleteZone(zone As CscAdvZoneLocZone, deleteController As DeleteZoneController) As Boolean
    Sub DeleteZone(zoneToDelete As CscAdvZoneLocZone, deleteController As DeleteZoneController)
End Interface
