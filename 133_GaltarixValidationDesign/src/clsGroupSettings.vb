' Backs the property grid for a group box on a validation form or folder panel. Init must run
' first: it keeps the ValGroup control and whichever container was passed, and caches place, size
' and anchoring. It also turns the stored behaviour enum into one of the four localized strings
' that GroupBehaviour offers, and the Behaviour setter maps those strings back. AllowCollapse
' locks Behaviour and, when switched off, forces it to AlwaysOpen. Name, Text, RTL and
' AllowCollapse work on the stored group settings directly, and Name is checked against the
' container for blanks and duplicates.
Imports Galtarix.Shared
Imports Galtarix.Cascade.Project

<ComponentModel.TypeConverter(GetType(ApplicationVersionConverter))> _
Public Class clsGroupSettings
    Inherits GlobalizedObject
    Private _location As System.Drawing.Point
    Private _size As System.Drawing.Size
    Private _validationGroup As ValGroup
    Private _behaviour As String
    Private _cscValidationForm As CscValidationForm
    Private _cscFolderValidationPanel As CscFolderValidationPanel
    Private _cscLocalizationsText As CscLocalizations
    Private _anchorStyle As System.Windows.Forms.AnchorStyles

    ''' <summary>
    ''' Both containers start as Nothing, so the Name setter's duplicate checks skip any container
    ''' that Init does not set.
    ''' </summary>
    Sub New()
        _cscValidationForm = Nothing
        _cscFolderValidationPanel = Nothing
    End Sub

    ''' <summary>
    ''' Holds the group's text translations as captured by Init; it is Nothing until Init runs.
    ''' </summary>
    Friend ReadOnly Property TextLocalizations() As CscLocalizations
        Get
            Return _cscLocalizationsText
        End Get
    End Property

    ''' <summary>
    ''' Takes the group, the form or folder panel that holds it (the other one is Nothing) and the
    ''' group's current values. A name belongs to one group, so with several items selected the
    ''' grid leaves it out; Behaviour is locked while the group cannot collapse.
    ''' </summary>
    Public Sub Init(ByVal oGroup As ValGroup, ByVal cscValidationForm As CscValidationForm, ByVal cscFolderValidationPanel As CscFolderValidationPanel, ByVal bMultiSelection As Boolean)
        _validationGroup = oGroup
        _cscValidationForm = cscValidationForm
        _cscFolderValidationPanel = cscFolderValidationPanel
        _location = oGroup.Location
        _size = oGroup.Size
        ' Fetched once and reused for every stored value read below.
        Dim validationGroup As CscValidationGroup = oGroup.GetValidationGroup()
        ' The stored anchoring is cast to AnchorStyles as is, and the Anchoring setter writes it
        ' back the same way.
        _anchorStyle = CType(validationGroup.Anchoring, System.Windows.Forms.AnchorStyles)
        _cscLocalizationsText = validationGroup.TextLocalizations
        ' For example, kCscGroupOpenWhenInvalid becomes the OpenWhenInvalid string.
        ' kCscGroupAlwaysOpen, and any value not listed, falls to Case Else and shows as
        ' AlwaysOpen.
        Select Case validationGroup.Behaviour
            Case CscGroupBehaviour.kCscGroupAlwaysClosed
                _behaviour = My.Resources.clsGroupBehaviour_lng.AlwaysClosed
            Case CscGroupBehaviour.kCscGroupOpenWhenFilled
                _behaviour = My.Resources.clsGroupBehaviour_lng.OpenWhenFilled
            Case CscGroupBehaviour.kCscGroupOpenWhenInvalid
                _behaviour = My.Resources.clsGroupBehaviour_lng.OpenWhenInvalid
            Case Else
                _behaviour = My.Resources.clsGroupBehaviour_lng.AlwaysOpen
        End Select
        PropertyCommands.ItemByName("Name").Visible = Not bMultiSelection
        ' While AllowCollapse is False the Behaviour entry is read-only. The AllowCollapse setter
        ' keeps this lock in step later.
        PropertyCommands.ItemByName("Behaviour").RReadOnly = Not validationGroup.AllowCollapse
        ' Uses the group behaviour resource set, the same one the Name messages and the behaviour
        ' strings come from.
        SetResourceManager(My.Resources.clsGroupBehaviour_lng.ResourceManager)
    End Sub
   
    ' ********************************************************************************************************************************
    ' subroutine Anchoring
    '
    ' description : Which borders in the designer should the groupbox be anchored to ?
    ' ********************************************************************************************************************************
    <GlobalizedPropertyAttribute("Anchoring", Cat:="KatMisc", Description:="AnchoringDescription")> _
Public Property Anchoring() As System.Windows.Forms.AnchorStyles
        Get
            Return _anchorStyle
        End Get
        Set(ByVal Value As System.Windows.Forms.AnchorStyles)
            ' Three copies change together: the cached value, the stored group settings and the
            ' control's Anchor. Setting Anchor lays the box out again in the designer at once.
            _anchorStyle = Value

            Dim validationGroup As CscValidationGroup = _validationGroup.GetValidationGroup()
            validationGroup.Anchoring = Value

            _validationGroup.Anchor = Value
        End Set
    End Property
    ' ********************************************************************************************************************************
    ' subroutine Name
    '
    ' description : The name of the group
    ' ********************************************************************************************************************************
    <GlobalizedPropertyAttribute("Name", Cat:="KatMisc", Description:="NameDescription")> _
    Public Property Name() As String
        Get
            ' Read from the stored group on each access; there is no cached copy.
            Return _validationGroup.GetValidationGroup().Name
        End Get
        Set(ByVal Value As String)
            ' A rejected value shows a message and leaves the name untouched. Blank or Nothing
            ' fails first, and then the name is looked up in whichever container Init supplied,
            ' form or folder panel. Only a value that passes every check is written.
            If Value Is Nothing OrElse Value.Length = 0 Then
                MsgBox(My.Resources.clsGroupBehaviour_lng.Invalid_name, , m_sMsgBoxTitle)
            ElseIf Not _cscValidationForm Is Nothing AndAlso _cscValidationForm.GroupNameExists(Value) Then
                MsgBox(My.Resources.clsGroupBehaviour_lng.Name_exists, , m_sMsgBoxTitle)
            ElseIf Not _cscFolderValidationPanel Is Nothing AndAlso _cscFolderValidationPanel.GroupNameExists(Value) Then
                MsgBox(My.Resources.clsGroupBehaviour_lng.Name_exists, , m_sMsgBoxTitle)
            Else
                _validationGroup.GetValidationGroup().Name = Value
            End If
        End Set
    End Property

    ' ********************************************************************************************************************************
    ' subroutine Text
    '
    ' description : The text to show for the group in the validation gui.
    ' ********************************************************************************************************************************
    <GlobalizedPropertyAttribute("Text", Cat:="KatMisc", Description:="TextDescription"), _
     System.ComponentModel.Editor(GetType(clsLocalizations), _
     GetType(System.Drawing.Design.UITypeEditor))> _
    Public Property Text() As String
        Get
            Return _validationGroup.GetValidationGroup().Text
        End Get
        Set(ByVal Value As String)
            ' The control's text is set first, then the stored text; both receive the same string.
            _validationGroup.SetText(Value)
            _validationGroup.GetValidationGroup().Text = Value
        End Set
    End Property

    ' ********************************************************************************************************************************
    ' subroutine Size
    '
    ' description : The size of the label
    ' ********************************************************************************************************************************
    <GlobalizedPropertyAttribute("Size", Cat:="KatMisc", Description:="SizeDescription")> _
    <ComponentModel.ReadOnly(True)> _
    Public Property Size() As System.Drawing.Size
        Get
            Return _size
        End Get
        Set(ByVal Value As System.Drawing.Size)
            ' Only the cached copy changes. The grid shows it read-only, and the control is not
            ' resized here.
            _size = Value
        End Set
    End Property

    ' ********************************************************************************************************************************
    ' subroutine Behaviour
    '
    ' description : The behaviour of the group
    ' ********************************************************************************************************************************
    <ComponentModel.TypeConverter(GetType(GroupBehaviour))> _
    <GlobalizedPropertyAttribute("Behaviour", Cat:="KatMisc", Description:="BehaviourDescription"), ComponentModel.Category("General")> _
    Public Property Behaviour() As String
        Get
            Return _behaviour
        End Get
        Set(ByVal Value As String)
            ' The cached string is taken as given, but the stored enum changes only when Value
            ' equals one of the four localized strings. Those four strings are exactly the
            ' exclusive list GroupBehaviour provides. For example, choosing the OpenWhenFilled
            ' text sets kCscGroupOpenWhenFilled.
            _behaviour = Value
            Dim validationGroup As CscValidationGroup
            validationGroup = _validationGroup.GetValidationGroup()

            ' The case labels are resource strings compared at run time, so they follow the
            ' current UI language and match GroupBehaviour's list entry for entry.
            Select Case Value
                Case My.Resources.clsGroupBehaviour_lng.AlwaysOpen
                    validationGroup.Behaviour = CscGroupBehaviour.kCscGroupAlwaysOpen
                Case My.Resources.clsGroupBehaviour_lng.AlwaysClosed
                    validationGroup.Behaviour = CscGroupBehaviour.kCscGroupAlwaysClosed
                Case My.Resources.clsGroupBehaviour_lng.OpenWhenFilled
                    validationGroup.Behaviour = CscGroupBehaviour.kCscGroupOpenWhenFilled
                Case My.Resources.clsGroupBehaviour_lng.OpenWhenInvalid
                    validationGroup.Behaviour = CscGroupBehaviour.kCscGroupOpenWhenInvalid
            End Select
        End Set
    End Property

    ' ********************************************************************************************************************************
    ' subroutine Location
    '
    ' description : The location of the label
    ' ********************************************************************************************************************************
    <GlobalizedPropertyAttribute("Location", Cat:="KatMisc", Description:="LocationDescription")> _
    <ComponentModel.ReadOnly(True)> _
    Public Property Location() As System.Drawing.Point
        Get
            Return _location
        End Get
        Set(ByVal Value As System.Drawing.Point)
            ' Only the cached copy changes; the control is not moved.
            _location = Value
        End Set
    End Property

    ' ********************************************************************************************************************************
    ' subroutine RTL
    '
    ' description : Should the label be put right to left
    ' ********************************************************************************************************************************
    <GlobalizedPropertyAttribute("RTL", Cat:="KatMisc", Description:="RTLDescription")> _
    Public Property RTL() As Boolean
        Get
            ' Passed straight through to the stored group settings, with no cached copy.
            Dim validationGroup As CscValidationGroup
            validationGroup = _validationGroup.GetValidationGroup()
            RTL = validationGroup.RTL
        End Get
        Set(ByVal Value As Boolean)
            Dim validationGroup As CscValidationGroup
            validationGroup = _validationGroup.GetValidationGroup()
            validationGroup.RTL = Value
        End Set
    End Property

    ' ********************************************************************************************************************************
    ' subroutine AllowCollapse
    '
    ' description : Is the accordion enabled ?
    ' ********************************************************************************************************************************
    <GlobalizedPropertyAttribute("AllowCollapse", Cat:="KatMisc", Description:="AllowCollapseDescription")> _
    Public Property AllowCollapse() As Boolean
        Get
            Dim validationGroup As CscValidationGroup
            validationGroup = _validationGroup.GetValidationGroup()
            AllowCollapse = validationGroup.AllowCollapse
        End Get
        Set(ByVal Value As Boolean)
            ' The order matters. The stored flag is written first, then the Behaviour entry's lock
            ' is toggled. When collapsing is switched off, Behaviour is then reset through its own
            ' setter, so both _behaviour and the stored enum become AlwaysOpen. Switching
            ' collapsing back on unlocks Behaviour but leaves the AlwaysOpen choice in place.
            With PropertyCommands
                Dim validationGroup As CscValidationGroup
                validationGroup = _validationGroup.GetValidationGroup()
                validationGroup.AllowCollapse = Value
                .ItemByName("Behaviour").RReadOnly = Not Value
                If Not Value Then
                    Behaviour = My.Resources.clsGroupBehaviour_lng.AlwaysOpen
                End If
            End With
        End Set
    End Property
End Class
