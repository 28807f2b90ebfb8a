' Backs the property grid for a free text label on a validation form or folder panel. Init must
' run first: it keeps the ValLabel control and whichever container was passed, and caches place,
' size, font, anchoring and the text translations. The Anchoring, Text and Font setters update
' both the stored label settings and the on-screen control. Name is checked against the container
' before it is stored, and RTL goes straight to the stored settings. Size and Location change only
' their cached copies.
Imports Galtarix.Shared
Imports Galtarix.Cascade.Project


Public Class clsLabelSettings
    Inherits GlobalizedObject
    Private _location As System.Drawing.Point
    Private _size As System.Drawing.Size
    Private _validationLabel As ValLabel
    Private _font As System.Drawing.Font
    Private _cscLocalizationsText As CscLocalizations
    Private _cscValidationForm As CscValidationForm
    Private _cscFolderValidationPanel As CscFolderValidationPanel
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
    ''' Holds the text translations captured by Init; it is Nothing until Init runs.
    ''' </summary>
    Friend ReadOnly Property TextLocalizations() As CscLocalizations
        Get
            Return _cscLocalizationsText
        End Get
    End Property

    ''' <summary>
    ''' Takes the label, the form or folder panel that holds it (the other one is Nothing) and the
    ''' label's current values. A name belongs to one label, so with several items selected the
    ''' grid leaves it out.
    ''' </summary>
    Public Sub Init(ByVal oLabel As ValLabel, ByVal cscValidationForm As CscValidationForm, ByVal cscFolderValidationPanel As CscFolderValidationPanel, ByVal bMultiSelection As Boolean)
        _validationLabel = oLabel
        _cscValidationForm = cscValidationForm
        _cscFolderValidationPanel = cscFolderValidationPanel
        _location = oLabel.Location
        _size = oLabel.Size
        ' The font is taken from the inner UltraLabel1 control, not from the ValLabel itself.
        _font = oLabel.UltraLabel1.Font
        ' The anchoring is cast straight to AnchorStyles, and the Anchoring setter writes it back
        ' the same way.
        _anchorStyle = CType(oLabel.GetValidationLabel().Anchoring, System.Windows.Forms.AnchorStyles)
        _cscLocalizationsText = oLabel.GetValidationLabel().TextLocalizations
        PropertyCommands.ItemByName("Name").Visible = Not bMultiSelection
        ' The label's own resource set is used here, separate from the group one; the Name
        ' messages below come from it.
        SetResourceManager(My.Resources.clsLabelSettings_lng.ResourceManager)
    End Sub

    ' ********************************************************************************************************************************
    ' subroutine Anchoring
    '
    ' description : Which borders in the designer should the labelbox be anchored to ?
    ' ********************************************************************************************************************************
    <GlobalizedPropertyAttribute("Anchoring", Cat:="KatMisc", Description:="AnchoringDescription")> _
    Public Property Anchoring() As System.Windows.Forms.AnchorStyles
        Get
            Return _anchorStyle
        End Get
        Set(ByVal Value As System.Windows.Forms.AnchorStyles)
            ' Keeps three copies in step: the cached value the grid reads back, the stored label
            ' settings and the control's Anchor.
            _anchorStyle = Value

            Dim cscValidationLabel As CscValidationLabel
            cscValidationLabel = _validationLabel.GetValidationLabel()
            cscValidationLabel.Anchoring = Value

            _validationLabel.Anchor = Value 'Moves the label in the ctlFormDesigner when anchor is changed in the group properties dialogue.
        End Set
    End Property

    ' ********************************************************************************************************************************
    ' subroutine Name
    '
    ' description : The name of the label
    ' ********************************************************************************************************************************
    <GlobalizedPropertyAttribute("Name", Cat:="KatMisc", Description:="NameDescription")> _
    Public Property Name() As String
        Get
            ' Read from the stored label on each access; there is no cached copy.
            Return _validationLabel.GetValidationLabel().Name
        End Get
        Set(ByVal Value As String)
            ' A rejected name shows a message and leaves the stored name unchanged. Blank or
            ' Nothing is tested first, and then the name is looked up in whichever container Init
            ' supplied. Only a name absent from that container is written.
            If Value Is Nothing OrElse Value.Length = 0 Then
                MsgBox(My.Resources.clsLabelSettings_lng.Invalid_name, , m_sMsgBoxTitle)
            ElseIf Not _cscValidationForm Is Nothing AndAlso _cscValidationForm.LabelNameExists(Value) Then
                MsgBox(My.Resources.clsLabelSettings_lng.Name_exists, , m_sMsgBoxTitle)
            ElseIf Not _cscFolderValidationPanel Is Nothing AndAlso _cscFolderValidationPanel.LabelNameExists(Value) Then
                MsgBox(My.Resources.clsLabelSettings_lng.Name_exists, , m_sMsgBoxTitle)
            Else
                _validationLabel.GetValidationLabel().Name = Value
            End If
        End Set
    End Property

    ' ********************************************************************************************************************************
    ' subroutine Text
    '
    ' description : The text to show for the label in the validation gui.
    ' ********************************************************************************************************************************

    <GlobalizedPropertyAttribute("Text", Cat:="KatMisc", Description:="TextDescription"), _
     System.ComponentModel.Editor(GetType(clsLocalizations), _
     GetType(System.Drawing.Design.UITypeEditor))> _
    Public Property Text() As String
        Get
            ' Read from the stored label on each access rather than cached.
            Return _validationLabel.GetValidationLabel().Text
        End Get
        Set(ByVal Value As String)
            ' The control's text is set first, then the stored text; both receive the same string.
            _validationLabel.SetText(Value)
            _validationLabel.GetValidationLabel().Text = Value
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
            ' Only the cached copy changes. The grid marks it read-only, and the control is not
            ' resized.
            _size = Value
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
    ' subroutine Font
    '
    ' description : The font of the label.
    ' ********************************************************************************************************************************
    <GlobalizedPropertyAttribute("Font", Cat:="KatMisc", Description:="FontDescription")> _
    <System.ComponentModel.TypeConverter(GetType(modGeneral.FilteredFontConverter))> _
    Public Property Font() As System.Drawing.Font
        Get
            Return _font
        End Get
        Set(ByVal Value As System.Drawing.Font)
            ' The cached font, and the stored font description built by modFont.GetFontDesc, are
            ' set before the control is touched.
            _font = Value

            Dim cscValidationLabel As CscValidationLabel
            cscValidationLabel = _validationLabel.GetValidationLabel()
            cscValidationLabel.FontDesc = modFont.GetFontDesc(Value)

            ' If the control rejects the font, the error text is shown in a message box and the
            ' setter returns normally. The cached and stored values keep the new font.
            Try
                _validationLabel.SetFont(Value)
            Catch ex As System.Exception
                MsgBox(ex.Message, , m_sMsgBoxTitle)
            End Try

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
            ' There is no cached field. RTL is read and written directly on the stored label
            ' settings, and the control is not refreshed here.
            Dim cscValidationLabel As CscValidationLabel
            cscValidationLabel = _validationLabel.GetValidationLabel()
            RTL = cscValidationLabel.RTL
        End Get
        Set(ByVal Value As Boolean)
            Dim cscValidationLabel As CscValidationLabel
            cscValidationLabel = _validationLabel.GetValidationLabel()
            cscValidationLabel.RTL = Value
        End Set
    End Property

End Class
