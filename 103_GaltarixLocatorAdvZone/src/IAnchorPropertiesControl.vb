' Defines what an anchor properties editor must provide: setup with project, locator, anchor
' proxies and viewer, modified and invalid flags, saving, a help event, and handlers for anchor
' zone changes.
Imports Galtarix.Cascade.AdvZoneLoc
Imports Galtarix.Cascade.Project
Imports Galtarix.Memphis.Viewer

Public Interface IAnchorPropertiesControl
    ReadOnly Property Modified As Boolean

    ReadOnly Property IsInvalid As Boolean

    Event ShowHelp(topicId As Integer)

    Sub Initialize(cscProject As CscProject, advZoneLoc As CscAdvZoneLocator, ByRef anchorTypeProxy As AnchorZoneProxy, ByRef anchorZoneGeneralProxy As AnchorZoneProxy, ByRef viewer As AxMpsViewer)

    Sub Deinitialize()

    Sub Save()

    ''' <summary>
    ''' Returns the width and height limits through the four ByRef arguments, all in millimetres.
    ''' </summary>
    Sub GetAnchorMinMax(ByRef minWidthInMilliMeter As Double, ByRef maxWidthInMilliMeter As Double,
                        ByRef minHeightInMilliMeter As Double, ByRef maxHeightInMilliMeter As Double)

    Sub Find()

    Sub OnChangeAnchorZoneCoordinates()

    Sub OnChangeAnchorZonePageIndex()

    Sub OnChangeAnchorZoneImageCleanupProfiles()
End Interface
