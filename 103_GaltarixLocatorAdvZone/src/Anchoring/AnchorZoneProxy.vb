' Holds an editable copy of one anchor zone for the anchor dialog and tracks whether any of its
' values changed. Almost every value lives in a dictionary keyed by property name and goes through
' SetValue, which sets IsModified only when a value actually differs. FromAnchorZone loads a zone
' and ToAnchorZone writes one back, and both end by clearing IsModified. The zone rectangle is
' kept in page units and turned into pixels on each read, using the resolutions fixed at
' construction. OutOfBounds checks the anchor's pixel rectangle against that pixel size.
Imports Galtarix.Cascade.AdvZoneLoc
Imports Galtarix.Locator.Viewer

''' <summary>
''' The editable copy of an anchor zone that the anchor properties dialog and its type panels work on: the zone's
''' place in millimetres on its page, the found anchor inside the zone in pixels of the zone's image, and the
''' anchor's search settings. The threshold is in percent here and a fraction in the anchor zone. Any change of a
''' value marks the proxy modified; ToAnchorZone writes it back.
''' </summary>
Public Class AnchorZoneProxy
    ''' <summary>
    ''' A name with no entry reads as the default of its type (0, 0.0, False, Nothing), so a fresh
    ''' proxy answers every property without failing.
    ''' </summary>
    Private ReadOnly _values As New Dictionary(Of String, Object)

    ''' <summary>
    ''' XRes and YRes cannot change later, so every pixel conversion of this proxy uses the
    ''' resolutions given here.
    ''' </summary>
    Public Sub New(id As Integer, xRes As Integer, yRes As Integer)
        Me.Id = id
        Me.XRes = xRes
        Me.YRes = yRes
    End Sub

    Public ReadOnly Property Id As Integer
    Public ReadOnly Property XRes As Integer
    Public ReadOnly Property YRes As Integer
    Public Property IsModified As Boolean

    ''' <summary>
    ''' Return Nothing yields the default of T for value types. Each name is written only by its
    ''' typed setter, so the CType always meets the type it stored.
    ''' </summary>
    Private Function GetValue(Of T)(name As String) As T
        Dim value As Object = Nothing
        If _values.TryGetValue(name, value) Then Return CType(value, T)
        Return Nothing
    End Function

    ''' <summary>
    ''' Setting the same value again leaves IsModified alone. The first write of a name always marks
    ''' the proxy, even with a default value: setting Page = 0 on a fresh proxy sets IsModified.
    ''' </summary>
    Private Sub SetValue(name As String, value As Object)
        Dim old As Object = Nothing
        If _values.TryGetValue(name, old) AndAlso Object.Equals(old, value) Then Exit Sub
        _values(name) = value
        IsModified = True
    End Sub

    Public Property Name As String
        Get
            Return GetValue(Of String)("Name")
        End Get
        Set(value As String)
            SetValue("Name", value)
        End Set
    End Property

    Public Property Page As Integer
        Get
            Return GetValue(Of Integer)("Page")
        End Get
        Set(value As Integer)
            SetValue("Page", value)
        End Set
    End Property

    Public Property Left As Double
        Get
            Return GetValue(Of Double)("Left")
        End Get
        Set(value As Double)
            SetValue("Left", value)
        End Set
    End Property

    Public Property Top As Double
        Get
            Return GetValue(Of Double)("Top")
        End Get
        Set(value As Double)
            SetValue("Top", value)
        End Set
    End Property

    Public Property Width As Double
        Get
            Return GetValue(Of Double)("Width")
        End Get
        Set(value As Double)
            SetValue("Width", value)
        End Set
    End Property

    Public Property Height As Double
        Get
            Return GetValue(Of Double)("Height")
        End Get
        Set(value As Double)
            SetValue("Height", value)
        End Set
    End Property

    Public Property AnchorType As CscAdvZoneLocAnchorType
        Get
            Return GetValue(Of CscAdvZoneLocAnchorType)("AnchorType")
        End Get
        Set(value As CscAdvZoneLocAnchorType)
            SetValue("AnchorType", value)
        End Set
    End Property

    Public Property CleanupProfileId As Integer
        Get
            Return GetValue(Of Integer)("CleanupProfileId")
        End Get
        Set(value As Integer)
            SetValue("CleanupProfileId", value)
        End Set
    End Property

    Public Property RecogProfileId As Integer
        Get
            Return GetValue(Of Integer)("RecogProfileId")
        End Get
        Set(value As Integer)
            SetValue("RecogProfileId", value)
        End Set
    End Property

    Public Property ReferencePointType As CscAdvZoneLocReferencePointType
        Get
            Return GetValue(Of CscAdvZoneLocReferencePointType)("ReferencePointType")
        End Get
        Set(value As CscAdvZoneLocReferencePointType)
            SetValue("ReferencePointType", value)
        End Set
    End Property

    ''' <summary>The match threshold in percent (0.7 in the anchor zone is 70 here).</summary>
    Public Property Threshold As Integer
        Get
            Return GetValue(Of Integer)("Threshold")
        End Get
        Set(value As Integer)
            SetValue("Threshold", value)
        End Set
    End Property

    Public Property Keyword As String
        Get
            Return GetValue(Of String)("Keyword")
        End Get
        Set(value As String)
            SetValue("Keyword", value)
        End Set
    End Property

    Public Property LocatorName As String
        Get
            Return GetValue(Of String)("LocatorName")
        End Get
        Set(value As String)
            SetValue("LocatorName", value)
        End Set
    End Property

    Public Property CanTouchBorder As Boolean
        Get
            Return GetValue(Of Boolean)("CanTouchBorder")
        End Get
        Set(value As Boolean)
            SetValue("CanTouchBorder", value)
        End Set
    End Property

    Public Property AnchorLeft As Integer
        Get
            Return GetValue(Of Integer)("AnchorLeft")
        End Get
        Set(value As Integer)
            SetValue("AnchorLeft", value)
        End Set
    End Property

    Public Property AnchorTop As Integer
        Get
            Return GetValue(Of Integer)("AnchorTop")
        End Get
        Set(value As Integer)
            SetValue("AnchorTop", value)
        End Set
    End Property

    Public Property AnchorWidth As Integer
        Get
            Return GetValue(Of Integer)("AnchorWidth")
        End Get
        Set(value As Integer)
            SetValue("AnchorWidth", value)
        End Set
    End Property

    Public Property AnchorHeight As Integer
        Get
            Return GetValue(Of Integer)("AnchorHeight")
        End Get
        Set(value As Integer)
            SetValue("AnchorHeight", value)
        End Set
    End Property

    Public Property AnchorCenterX As Integer
        Get
            Return GetValue(Of Integer)("AnchorCenterX")
        End Get
        Set(value As Integer)
            SetValue("AnchorCenterX", value)
        End Set
    End Property

    Public Property AnchorCenterY As Integer
        Get
            Return GetValue(Of Integer)("AnchorCenterY")
        End Get
        Set(value As Integer)
            SetValue("AnchorCenterY", value)
        End Set
    End Property

    Public Property MinAnchorWidth As Double
        Get
            Return GetValue(Of Double)("MinAnchorWidth")
        End Get
        Set(value As Double)
            SetValue("MinAnchorWidth", value)
        End Set
    End Property

    Public Property MinAnchorHeight As Double
        Get
            Return GetValue(Of Double)("MinAnchorHeight")
        End Get
        Set(value As Double)
            SetValue("MinAnchorHeight", value)
        End Set
    End Property

    Public Property MaxAnchorWidth As Double
        Get
            Return GetValue(Of Double)("MaxAnchorWidth")
        End Get
        Set(value As Double)
            SetValue("MaxAnchorWidth", value)
        End Set
    End Property

    Public Property MaxAnchorHeight As Double
        Get
            Return GetValue(Of Double)("MaxAnchorHeight")
        End Get
        Set(value As Double)
            SetValue("MaxAnchorHeight", value)
        End Set
    End Property

    ''' <summary>
    ''' Kept outside _values, so setting it does not touch IsModified.
    ''' </summary>
    Public Property IsInvalid As Boolean

    ''' <summary>The found anchor lies partly outside the zone's image.</summary>
    Public ReadOnly Property OutOfBounds As Boolean
        Get
            ' Anchor coordinates are pixels inside the zone's image, so they are compared with the
            ' zone's size in pixels, not its page position. With WidthInPixel 600, AnchorLeft 550
            ' and AnchorWidth 80, 630 > 600 gives True. An anchor ending exactly at 600 still
            ' counts as inside.
            Return AnchorLeft < 0 OrElse AnchorTop < 0 OrElse AnchorLeft + AnchorWidth > WidthInPixel OrElse AnchorTop + AnchorHeight > HeightInPixel
        End Get
    End Property

    Public ReadOnly Property LeftInPixel As Integer
        Get
            ' Horizontal values convert with XRes and vertical ones with YRes, so a page with
            ' unequal resolutions still maps correctly.
            Return UnitOfMeasurementConverter.ToPixel(Left, XRes)
        End Get
    End Property

    Public ReadOnly Property TopInPixel As Integer
        Get
            Return UnitOfMeasurementConverter.ToPixel(Top, YRes)
        End Get
    End Property

    Public ReadOnly Property WidthInPixel As Integer
        Get
            Return UnitOfMeasurementConverter.ToPixel(Width, XRes)
        End Get
    End Property

    Public ReadOnly Property HeightInPixel As Integer
        Get
            Return UnitOfMeasurementConverter.ToPixel(Height, YRes)
        End Get
    End Property

    Public ReadOnly Property RectangleInPixel As Rectangle
        Get
            ' Built from the four converted values on every read, so it follows later edits of
            ' Left, Top, Width or Height.
            Return New Rectangle(LeftInPixel, TopInPixel, WidthInPixel, HeightInPixel)
        End Get
    End Property

    ''' <summary>
    ''' Each assignment below goes through SetValue and marks the proxy, so the reset of IsModified
    ''' at the end must stay last.
    ''' </summary>
    Public Sub FromAnchorZone(zone As CscAdvZoneLocAnchorZone)
        Name = zone.Name
        Page = zone.Page
        Left = zone.Left
        Top = zone.Top
        Width = zone.Width
        Height = zone.Height
        AnchorType = zone.AnchorType
        CleanupProfileId = zone.CleanupProfileId
        RecogProfileId = zone.RecogProfileId
        ReferencePointType = zone.ReferencePointType
        ' Turns the zone's fraction into whole percent. 0.7 gives 70, and 0.456 gives 45.6,
        ' rounded to 46. A value written back then becomes 0.46, so precision below one percent
        ' does not survive a round trip.
        Threshold = CInt(Math.Round(zone.Threshold * 100))
        Keyword = zone.Keyword
        LocatorName = zone.LocatorName
        CanTouchBorder = zone.CanTouchBorder
        AnchorLeft = zone.AnchorLeft
        AnchorTop = zone.AnchorTop
        AnchorWidth = zone.AnchorWidth
        AnchorHeight = zone.AnchorHeight
        AnchorCenterX = zone.AnchorCenterX
        AnchorCenterY = zone.AnchorCenterY
        MinAnchorWidth = zone.MinAnchorWidth
        MinAnchorHeight = zone.MinAnchorHeight
        MaxAnchorWidth = zone.MaxAnchorWidth
        MaxAnchorHeight = zone.MaxAnchorHeight
        ' Assigned directly, not through SetValue, like every write of IsInvalid.
        IsInvalid = zone.IsInvalid
        IsModified = False
    End Sub

    Public Sub ToAnchorZone(zone As CscAdvZoneLocAnchorZone)
        zone.Name = Name
        zone.Page = Page
        zone.Left = Left
        zone.Top = Top
        zone.Width = Width
        zone.Height = Height
        zone.AnchorType = AnchorType
        zone.CleanupProfileId = CleanupProfileId
        zone.RecogProfileId = RecogProfileId
        zone.ReferencePointType = ReferencePointType
        ' 70 becomes 0.7; the division is floating-point, so no fraction is truncated.
        zone.Threshold = Threshold / 100.0
        zone.Keyword = Keyword
        zone.LocatorName = LocatorName
        zone.CanTouchBorder = CanTouchBorder
        zone.AnchorLeft = AnchorLeft
        zone.AnchorTop = AnchorTop
        zone.AnchorWidth = AnchorWidth
        zone.AnchorHeight = AnchorHeight
        zone.AnchorCenterX = AnchorCenterX
        zone.AnchorCenterY = AnchorCenterY
        zone.MinAnchorWidth = MinAnchorWidth
        zone.MinAnchorHeight = MinAnchorHeight
        zone.MaxAnchorWidth = MaxAnchorWidth
        zone.MaxAnchorHeight = MaxAnchorHeight
        ' After a write-back the proxy counts as matching the zone until its next real change.
        IsModified = False
    End Sub
End Class
