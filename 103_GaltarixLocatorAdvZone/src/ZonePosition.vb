' Holds a zone's left and top coordinates as a value type, so each copy can be changed on its own.
Imports Galtarix.Cascade.AdvZoneLoc

Public Structure ZonePosition
    Private _Left As Double
    Private _Top As Double

    ''' <summary>
    ''' Takes only the zone's Left and Top; its width, height and page are not kept.
    ''' </summary>
    Public Sub New(zone As CscAdvZoneLocZone)
        Left = zone.Left
        Top = zone.Top
    End Sub

    Public Property Left As Double
        Get
            Return _Left
        End Get

        Set(value As Double)
            _Left = value
        End Set
    End Property

    Public Property Top As Double
        Get
            Return _Top
        End Get
        Set(value As Double)
            _Top = value
        End Set
    End Property
End Structure
