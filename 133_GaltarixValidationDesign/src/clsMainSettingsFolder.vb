Imports Galtarix.Cascade.Project
Imports Galtarix.Shared

''' <summary>
''' Property-grid wrapper for a folder validation panel. Every setter writes through to the panel at
''' once.
''' </summary>
Public Class clsMainSettingsFolder
    Inherits GlobalizedObject

    Private _cscFolderValidationPanel As CscFolderValidationPanel

    Private _allowForceValid As Boolean

    Private _backColor As Drawing.Color

    Private _backColor2 As Drawing.Color

    Private _useGradient As Boolean

    Private _displayLanguage As String

    ''' <summary>
    ''' Initializes a new instance of the <see cref="clsMainSettingsFolder"/> class.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Initializes the specified o val panel.
    ''' </summary>
    ''' <param name="oValPanel">The o val panel.</param>
    Public Sub Init(oValPanel As CscFolderValidationPanel)
        ' Init must run before any setter, because the setters write to the panel stored here.
        SetResourceManager(My.Resources.clsMainSettings_lng.ResourceManager)
        _cscFolderValidationPanel = oValPanel
        _allowForceValid = _cscFolderValidationPanel.SupportForceValid
        _displayLanguage = GetLanguageEntry(g_oProject.ActiveLanguage)
        Dim sBackCol As String = oValPanel.BackColor
        Dim sBackCol2 As String = oValPanel.Backcolor2
        ' Colours are stored as "R;G;B" text. For example, "255;128;0" gives an opaque
        ' Color.FromArgb(255, 128, 0). Each part must parse to an integer from 0 to 255, and at
        ' least three parts must be present, or this throws.
        _backColor = Drawing.Color.FromArgb(CInt(sBackCol.Split(";"c)(0)), CInt(sBackCol.Split(";"c)(1)), CInt(sBackCol.Split(";"c)(2)))
        _backColor2 = Drawing.Color.FromArgb(CInt(sBackCol2.Split(";"c)(0)), CInt(sBackCol2.Split(";"c)(1)), CInt(sBackCol2.Split(";"c)(2)))
        _useGradient = _cscFolderValidationPanel.UseGradient
    End Sub


    ''' <summary>
    ''' Gets or sets the active language.
    ''' </summary>
    ''' <value>The active language.</value>
    <GlobalizedPropertyAttribute("ActiveLanguage", Cat:="KatMisc", Description:="ActiveLanguageDescription")>
    <ComponentModel.TypeConverter(GetType(ProjectLanguages))>
    Public Property ActiveLanguage As String
        Get
            Return _displayLanguage
        End Get
        Set(ByVal Value As String)
            ' The default label is stored as an empty language name.
            If Value = My.Resources.clsMainSettings_lng.DefaultLanguage Then
                g_oProject.ActiveLanguage = ""
                _displayLanguage = GetLanguageEntry("")
            Else
                ' The display value is matched against each project language's display entry, and
                ' the first match wins. If nothing matches, neither the project nor the displayed
                ' value changes.
                For lng = 0 To g_oProject.LanguagesCount - 1
                    If Value = GetLanguageEntry(g_oProject.GetLanguage(lng)) Then
                        _displayLanguage = Value
                        g_oProject.ActiveLanguage = g_oProject.GetLanguage(lng)
                        Exit For
                    End If
                Next
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets a value indicating whether [allow force valid].
    ''' </summary>
    ''' <value><c>true</c> if [allow force valid]; otherwise, <c>false</c>.</value>
    <GlobalizedPropertyAttribute("AllowForceValid", Cat:="KatMisc", Description:="AllowForceValidDescription")>
    Public Property AllowForceValid() As Boolean
        Get
            Return _allowForceValid
        End Get
        Set(ByVal Value As Boolean)
            _cscFolderValidationPanel.SupportForceValid = Value
            _allowForceValid = Value
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the color of the back.
    ''' </summary>
    ''' <value>The color of the back.</value>
    <GlobalizedPropertyAttribute("BackColor", Cat:="KatMisc", Description:="BackColorDescription")>
    Public Property BackColor As Drawing.Color
        Get
            Return _backColor
        End Get
        Set(ByVal Value As Drawing.Color)
            ' Alpha is dropped and only R, G and B are stored. For example, Color.FromArgb(128,
            ' 10, 20, 30) becomes "10;20;30", the same format that Init parses.
            _cscFolderValidationPanel.BackColor = Value.R & ";" & Value.G & ";" & Value.B
            _backColor = Value
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the color of the back color 2.
    ''' </summary>
    ''' <value>The color of the back color 2.</value>
    <GlobalizedPropertyAttribute("BackColor2", Cat:="KatMisc", Description:="BackColor2Description")>
    Public Property BackColor2() As Drawing.Color
        Get
            Return _backColor2
        End Get
        Set(ByVal Value As Drawing.Color)
            _cscFolderValidationPanel.Backcolor2 = Value.R & ";" & Value.G & ";" & Value.B
            _backColor2 = Value
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets a value indicating whether [use gradient].
    ''' </summary>
    ''' <value><c>true</c> if [use gradient]; otherwise, <c>false</c>.</value>
    <GlobalizedPropertyAttribute("UseGradient", Cat:="KatMisc", Description:="UseGradientDescription")>
    Public Property UseGradient() As Boolean
        Get
            Return _useGradient
        End Get
        Set(ByVal Value As Boolean)
            _cscFolderValidationPanel.UseGradient = Value
            _useGradient = Value
        End Set
    End Property

End Class
