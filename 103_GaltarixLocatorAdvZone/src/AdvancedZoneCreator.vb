Imports System.Collections.Generic
Imports Galtarix.Cascade.AdvZoneLoc
Imports Galtarix.Locator.ZoneWizard
Imports Galtarix.Locator.Viewer
Imports Galtarix.Shared.WPF.Classes


''' <summary>
''' Class for creating new zones in an advanced zone locator.
''' </summary>
''' <remarks>
''' Created new zones are in mm.
''' </remarks>
Public Class AdvancedZoneCreator
	Implements Galtarix.Locator.ZoneWizard.Interfaces.IZoneCreator

#Region "Init() method"
	''' <summary>
	''' Initializes the newly created zones creator.
	''' </summary>
	''' <remarks>
	''' All parameters must be set. Nothing will be done if a parameter is
	''' missing!
	''' </remarks>
	''' <param name="advZoneLoc">A reference to the advanced zone locator
	''' to which the newly created zones will be added.</param>
	''' <param name="xResolution">The horizontal resolution to be used for
	''' converting the newly created zones from pixels to mm.</param>
	''' <param name="yResolution">The vertical resolution to be used for
	''' converting the newly created zones from pixels to mm.</param>
	''' <param name="defaultRecogProfileIdOmr">The ID of the recognition profile
	''' to be used for new zones of type <see cref="Locator.ZoneWizard.ZoneType.kOmr" />.
	''' </param>
	''' <param name="defaultRecogProfileIdText">The ID of the recognition profile
	''' to be used for new zones of type <see cref="Locator.ZoneWizard.ZoneType.kText" />.
	''' </param>
	Public Sub Init(advZoneLoc As CscAdvZoneLocator, xResolution As Double, yResolution As Double, defaultRecogProfileIdOmr As Integer, defaultRecogProfileIdText As Integer)
		' AddNewZone reads all of these fields without checking them, so Init must run before
		' AddNewZones or AddNewZone.
		_advZoneLoc = advZoneLoc
		_xResolution = xResolution
		_yResolution = yResolution
		_defaultRecogProfileIdOmr = defaultRecogProfileIdOmr
		_defaultRecogProfileIdText = defaultRecogProfileIdText
	End Sub
#End Region

#Region "ZonesCreated property"
	''' <summary>
	''' Returns a value indicating if any zones were created.
	''' </summary>
	''' <value><c>True</c> if at least one new zone was added.</value>
	Public ReadOnly Property ZonesCreated() As Boolean
		Get
			Return _zonesCreated
		End Get
	End Property
#End Region

#Region "AddNewZones() method"
	''' <summary>
	''' Adds one or more zones. 
	''' </summary>
	''' <remarks>
	''' Implements <see cref="Locator.ZoneWizard.Interfaces.IZoneCreator" />.
	''' Calls AddNewZone() for each zone.</remarks>
	''' <param name="zones">An Enumerable of zones (in pixels). Each zone must
	''' have had its <c>Label</c> property set.</param>
	Public Sub AddNewZones(zones As IEnumerable(Of Zone)) Implements Galtarix.Locator.ZoneWizard.Interfaces.IZoneCreator.AddNewZones
		' Zones are added in enumeration order, and each zone receives the next zone ID at the
		' time it is added.
		For Each zone In zones
			AddNewZone(zone)
		Next
	End Sub
#End Region

#Region "AddNewZone() method"
	''' <summary>
	''' Add a zone.
	''' </summary>
	''' <param name="zone">The zone (in pixels). It must have had its <c>Label</c> 
	''' property set.</param>
	Public Sub AddNewZone(zone As Zone) Implements Galtarix.Locator.ZoneWizard.Interfaces.IZoneCreator.AddNewZone
		' The zone gets its ID before UpdateMapping runs because mappings are keyed by zone ID.
		' The zone itself is appended only after the mapping exists.
		Dim advancedZone As CscAdvZoneLocZone = New CscAdvZoneLocZoneClass()
		advancedZone.Id = _advZoneLoc.Zones.GetNextId()
		' Coordinates are converted to whole pixels before the mm conversion. Horizontal values
		' (Left, Width) use the x resolution and vertical values (Top, Height) use the y
		' resolution.
		advancedZone.Left = UnitOfMeasurementConverter.ToMillimeter(Convert.ToInt32(zone.Left), _xResolution)
		advancedZone.Top = UnitOfMeasurementConverter.ToMillimeter(Convert.ToInt32(zone.Top), _yResolution)
		advancedZone.Width = UnitOfMeasurementConverter.ToMillimeter(Convert.ToInt32(zone.Width), _xResolution)
		advancedZone.Height = UnitOfMeasurementConverter.ToMillimeter(Convert.ToInt32(zone.Height), _yResolution)
		advancedZone.Name = zone.Label

		Dim uniqueSubfieldName = UniqueNameCreator.GetUniqueSubfieldName(_advZoneLoc, advancedZone.Name)
		UpdateMapping(_advZoneLoc, advancedZone, uniqueSubfieldName)

		advancedZone.PageNr = zone.PageIndex

		' Zone types other than text and OMR keep -1, meaning no default recognition profile is
		' assigned.
		Dim recogProfileId As Integer = -1
		Select Case zone.ZoneType
			Case ZoneType.Text
				recogProfileId = _defaultRecogProfileIdText
			Case ZoneType.Omr
				recogProfileId = _defaultRecogProfileIdOmr
		End Select
		advancedZone.RecogProfileId = recogProfileId

		_advZoneLoc.Zones.Append(advancedZone)

		' Set only after a successful append and never reset, including by Init.
		_zonesCreated = True
	End Sub

	''' <summary>
	''' Ensures the zone is mapped to a subfield. A new subfield is created when the zone has no
	''' mapping or its mapping has a negative subfield ID. A mapping that already has a subfield ID
	''' of zero or more is left unchanged.
	''' </summary>
	Public Shared Sub UpdateMapping(advZoneLoc As ICscAdvZoneLocator, advZone As ICscAdvZoneLocZone, subfieldName As String)
		Dim mappings As CscAdvZoneLocMappings = advZoneLoc.Mappings
		Dim mapping As CscAdvZoneLocMapping = Nothing
		If mappings.ItemExistsByZoneId(advZone.Id) Then
			mapping = mappings.ItemByZoneId(advZone.Id)
		End If

		If (mapping Is Nothing) OrElse (mapping.SubfieldId < 0) Then
			Dim subfields As CscAdvZoneLocSubfields = advZoneLoc.Subfields
			Dim newSubfield As CscAdvZoneLocSubfield = New CscAdvZoneLocSubfieldClass()
			newSubfield.Id = subfields.GetNextId()
			' An empty name falls back to a unique name derived from the zone name.
			If subfieldName.Length = 0 Then
				newSubfield.Name = UniqueNameCreator.GetUniqueSubfieldName(advZoneLoc, advZone.Name)
			Else
				newSubfield.Name = subfieldName
			End If
			subfields.Append(newSubfield)

			' An existing mapping is reused so that a zone never gets a second mapping entry.
			If mapping Is Nothing Then
				mapping = New CscAdvZoneLocMappingClass()
				mapping.ZoneId = advZone.Id
				mapping.SubfieldId = newSubfield.Id
				mappings.Append(mapping)
			Else
				mapping.SubfieldId = newSubfield.Id
			End If
		End If
	End Sub
#End Region

#Region "private fields"
	Private _advZoneLoc As CscAdvZoneLocator
	Private _xResolution As Double
	Private _yResolution As Double
	Private _defaultRecogProfileIdOmr As Integer
	Private _defaultRecogProfileIdText As Integer
	Private _zonesCreated As Boolean = False
#End Region
End Class
