' Wraps a stored masking configuration so a property grid can show it with localized names.
' MaskingSettings.Init reads the stored settings, turns the Masked flag into a localized color
' name, and builds one MaskedArea per stored area. Each MaskedArea copies its area's place, size
' and page. The Color setter writes back to the stored Masked flag. Zone values stay only in these
' objects. Init must run before Color is set.
Imports System.Drawing.Design
Imports Galtarix.Cascade.Project
Imports Galtarix.Shared

<System.ComponentModel.TypeConverter(GetType(ApplicationVersionConverter))>
Public Class MaskedArea
    Inherits GlobalizedObject

    Private m_PageIndex As Integer
    Private m_Location As Drawing.Point

    ''' <summary>
    ''' Takes the place, size and page of a masked area of the form.
    ''' </summary>
    Public Sub Init(ByVal cscMaskedArea As CscMaskedArea)
        ' Left/Top become the point and Width/Height the size, so an area at 10,20 sized 100 by 50
        ' gives Location (10,20) and Size (100,50).
        m_Location = New Drawing.Point(cscMaskedArea.Left, cscMaskedArea.Top)
        m_Size = New Drawing.Size(cscMaskedArea.Width, cscMaskedArea.Height)
        m_PageIndex = cscMaskedArea.PageIndex
        ' Property names and descriptions then come from the masking settings resources.
        SetResourceManager(My.Resources.clsMaskingSettings_lng.ResourceManager)
    End Sub

    ''' <summary>
    ''' Gets or sets the location.
    ''' </summary>
    ''' <value>The location.</value>
    <GlobalizedPropertyAttribute("Location", Cat:="KatMisc", Description:="LocationDescription")>
    <ComponentModel.ReadOnly(True)>
    Public Property Location As Drawing.Point
        Get
            Return m_Location
        End Get
        Set(Value As Drawing.Point)
            m_Location = Value
        End Set
    End Property

    ''' <summary>
    ''' Filled only by Init, and shown read-only in the grid like Location and Page.
    ''' </summary>
    Private m_Size As Drawing.Size

    ''' <summary>
    ''' Gets or sets the size.
    ''' </summary>
    ''' <value>The size.</value>
    <GlobalizedPropertyAttribute("Size", Cat:="KatMisc", Description:="SizeDescription")>
    <ComponentModel.ReadOnly(True)>
    Public Property Size As Drawing.Size
        Get
            Return m_Size
        End Get
        Set(Value As Drawing.Size)
            m_Size = Value
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the page where the area is visible.
    ''' </summary>
    ''' <value>The page where the area is visible.</value>
    <GlobalizedPropertyAttribute("Page", Cat:="KatMisc", Description:="PageDescription")>
    <ComponentModel.ReadOnly(True)>
    Public Property Page As Integer
        Get
            ' Page reads the same value Init copied from PageIndex.
            Return m_PageIndex
        End Get
        Set(Value As Integer)
            m_PageIndex = Value
        End Set
    End Property
End Class

<System.ComponentModel.TypeConverter(GetType(ApplicationVersionConverter))>
Public Class MaskingSettings
    Inherits GlobalizedObject

    Private _color As String
    Private _zones As MaskedArea()
    ''' <summary>
    ''' Kept so the Color setter can update the stored Masked flag.
    ''' </summary>
    Private _cscMaskingSettings As CscMaskingSettings

    ''' <summary>
    ''' Initializes the specified masking settings.
    ''' </summary>
    ''' <param name="cscMaskingSettings">The masking settings.</param>
    Public Sub Init(ByVal cscMaskingSettings As CscMaskingSettings)
        _cscMaskingSettings = cscMaskingSettings
        ' A masked form shows as the Black entry; anything else shows as White.
        If cscMaskingSettings.Masked = True Then
            _color = My.Resources.clsMaskingColor_lng.Black
        Else
            _color = My.Resources.clsMaskingColor_lng.White
        End If
        ' With no stored areas the array is never created, so Zones stays Nothing rather than
        ' empty.
        If cscMaskingSettings.MaskedAreas.Count > 0 Then
            ' The array holds one slot per stored area, so slot i matches stored item i.
            ReDim _zones(0 To cscMaskingSettings.MaskedAreas.Count - 1)
            For i As Integer = 0 To cscMaskingSettings.MaskedAreas.Count - 1
                Dim oArea As New MaskedArea
                oArea.EndInit()
                oArea.Init(cscMaskingSettings.MaskedAreas.ItemByIndex(i))
                _zones(i) = oArea
            Next i
        End If
        SetResourceManager(My.Resources.clsMaskingSettings_lng.ResourceManager)
    End Sub

    ''' <summary>
    ''' Gets or sets the color.
    ''' </summary>
    ''' <value>The color.</value>
    <GlobalizedPropertyAttribute("Color", Cat:="KatMisc", Description:="ColorDescription")>
    <ComponentModel.TypeConverter(GetType(MaskingColor))>
    <ComponentModel.Category("General")>
    Public Property Color As String
        Get
            Return _color
        End Get
        Set(Value As String)
            _color = Value

            ' The value is matched against the current resource strings. Text that matches neither
            ' is still kept in _color, but the Masked flag stays as it was.
            Select Case Value
                Case My.Resources.clsMaskingColor_lng.Black
                    ' Needs Init to have set _cscMaskingSettings first.
                    _cscMaskingSettings.Masked = True
                Case My.Resources.clsMaskingColor_lng.White
                    _cscMaskingSettings.Masked = False
            End Select
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the zones.
    ''' </summary>
    ''' <value>The zones.</value>
    <GlobalizedPropertyAttribute("Zones", Cat:="KatMisc", Description:="ZonesDescription")>
    <System.ComponentModel.Editor(GetType(IxlanoSuperEditorThatDoesNothingEspeciallyNotShowStupidCollectionEditor), GetType(UITypeEditor))>
    Public Property Zones As MaskedArea()
        Get
            ' Returns the array itself, so changes to its elements are seen by every holder.
            Return _zones
        End Get
        Set(Value As MaskedArea())
            ' Replacing the array does not change the stored masked areas.
            _zones = Value
        End Set
    End Property
End Class
