' Presents the general options of a validation form as a globalized property-grid object. Init
' copies the form's settings into private fields, and each setter writes the new value back to the
' form as well as to its cache. Init must run before any property is read or set, because the
' properties and setters dereference the form or tab control it stores. Language and
' separator-style values travel as localized display strings and are translated to the project's
' language codes or the form's separator enumeration. Horizontal and ShowTabHeaderFieldDetails are
' read straight from the form rather than from a cached field.
Option Strict On
Option Explicit On 

Imports Galtarix.Cascade.Project
Imports Galtarix.Mailroom.Common
Imports Infragistics.Win.UltraWinTabControl
Imports Galtarix.Shared

Public Class clsMainSettings
    Inherits GlobalizedObject

    ' object of our form
    Private _cscValidationForm As CscValidationForm
    ' relevant for UI
    Private _allowForceValid As Boolean
    ''' <summary>
    ''' Cached copies of form settings, filled by Init and kept in step by the setters; the getters
    ''' return these instead of asking the form.
    ''' </summary>
    Private _detailedFieldStatus As Boolean
    Private _allowCharacterExactEditing As Boolean
    ''' <summary>
    ''' Holds the localized display text of the separator style, not the enumeration value.
    ''' </summary>
    Private _separatorStyle As String

    ''' <summary>
    ''' Tab control whose tab and text orientation the Horizontal setter changes directly.
    ''' </summary>
    Private _ultraTabControl As UltraTabControl

    Private _maskingSettings As MaskingSettings
    ' displayed language
    Private _displayLanguage As String


    Public Sub Init(ByVal oValForm As Galtarix.Cascade.Project.CscValidationForm, ByVal oTabControl As UltraTabControl)
        ' set our object
        _cscValidationForm = oValForm
        ' and the tabcontrol
        _ultraTabControl = oTabControl

        ' set all relevant values, which also are displayed in UI
        _allowForceValid = _cscValidationForm.SupportForceValid

        _detailedFieldStatus = _cscValidationForm.DetailedFieldStatus

        _allowCharacterExactEditing = _cscValidationForm.SupportCharacterExactEditing

        ' use language with which in the end scripts are running as a default language
        _displayLanguage = GetLanguageEntry(g_oProject.ActiveLanguage)

        ' now take care about the separatorstyle
        Select Case _cscValidationForm.SeparatorStyle
            Case CscFolderFieldsValidationSeparatorStyle.Galtarix_Mailroom_None
                _separatorStyle = My.Resources.clsSeparatorStyle_lng.None
            Case CscFolderFieldsValidationSeparatorStyle.Galtarix_Mailroom_HorizontalBar
                _separatorStyle = My.Resources.clsSeparatorStyle_lng.HorizontalBar
            Case CscFolderFieldsValidationSeparatorStyle.Galtarix_Mailroom_Background
                _separatorStyle = My.Resources.clsSeparatorStyle_lng.Background
        End Select

        'init the settings object for the masking
        InitRedactionSettings()

        ' Registers this class's resource table with the GlobalizedObject base as the last step of
        ' Init.
        SetResourceManager(My.Resources.clsMainSettings_lng.ResourceManager)

    End Sub

    Private Sub InitRedactionSettings()
        ' create new container
        _maskingSettings = New MaskingSettings()
        ' EndInit is called on the fresh container before Init copies the form's masking settings
        ' into it.
        _maskingSettings.EndInit()
        _maskingSettings.Init(_cscValidationForm.MaskingSettings)
    End Sub

    <GlobalizedPropertyAttribute("ActiveLanguage", Cat:="KatMisc", Description:="ActiveLanguageDescription")> _
    <System.ComponentModel.TypeConverter(GetType(ProjectLanguages))> _
    Public Property ActiveLanguage() As String
        Get
            Return (_displayLanguage)
        End Get
        Set(ByVal value As String)
            Dim i As Integer

            ' value has no marker ?
            If value = My.Resources.clsMainSettings_lng.DefaultLanguage Then
                g_oProject.ActiveLanguage = ""
                _displayLanguage = GetLanguageEntry("")
            Else
                ' cascade project language ?
                For i = 0 To g_oProject.LanguagesCount - 1
                    ' we found our language ?
                    If value = GetLanguageEntry(g_oProject.GetLanguage(i)) Then
                        _displayLanguage = value
                        g_oProject.ActiveLanguage = g_oProject.GetLanguage(i)
                        Exit For
                    End If
                Next i
            End If
        End Set
    End Property

    <GlobalizedPropertyAttribute("AllowForceValid", Cat:="KatMisc", Description:="AllowForceValidDescription")> _
    Public Property AllowForceValid() As Boolean
        Get
            Return (_allowForceValid)
        End Get
        Set(ByVal Value As Boolean)
            _cscValidationForm.SupportForceValid = Value
            _allowForceValid = Value
        End Set
    End Property


    <GlobalizedPropertyAttribute("Masking", Cat:="KatMisc", Description:="MaskingDescription")> _
    Public Property Masking() As MaskingSettings
        Get
            Return (_maskingSettings)
        End Get
        Set(ByVal Value As MaskingSettings)
            ' Only replaces the held object; nothing is written to the form here.
            _maskingSettings = Value
        End Set
    End Property

    <GlobalizedPropertyAttribute("DetailedFieldStatus", Cat:="KatMisc", Description:="DetailedFieldStatusDescription")> _
    Public Property DetailedFieldStatus() As Boolean
        Get
            Return (_detailedFieldStatus)
        End Get
        Set(ByVal Value As Boolean)
            _cscValidationForm.DetailedFieldStatus = Value
            _detailedFieldStatus = Value
        End Set
    End Property

    <GlobalizedPropertyAttribute("SeparatorStyle", Cat:="KatMisc", Description:="SeparatorStyleDescription")> _
    <System.ComponentModel.TypeConverter(GetType(SeparatorStyle))> _
    <System.ComponentModel.Category("General")> _
    Public Property SeparatorStyle() As String
        Get
            Return (_separatorStyle)
        End Get
        Set(ByVal Value As String)
            ' The display text is cached first. The form's enumeration is updated only when the
            ' text equals one of the three localized style names; any other text is kept for
            ' display but leaves the form unchanged.
            _separatorStyle = Value

            Select Case Value
                Case My.Resources.clsSeparatorStyle_lng.None
                    _cscValidationForm.SeparatorStyle = CscFolderFieldsValidationSeparatorStyle.Galtarix_Mailroom_None
                Case My.Resources.clsSeparatorStyle_lng.HorizontalBar
                    _cscValidationForm.SeparatorStyle = CscFolderFieldsValidationSeparatorStyle.Galtarix_Mailroom_HorizontalBar
                Case My.Resources.clsSeparatorStyle_lng.Background
                    _cscValidationForm.SeparatorStyle = CscFolderFieldsValidationSeparatorStyle.Galtarix_Mailroom_Background
            End Select

        End Set
    End Property

    <GlobalizedPropertyAttribute("AllowCharacterExactEditing", Cat:="KatMisc", Description:="AllowCharacterExactEditingDescription")> _
    Public Property AllowCharacterExactEditing() As Boolean
        Get
            Return (_allowCharacterExactEditing)
        End Get
        Set(ByVal Value As Boolean)
            _cscValidationForm.SupportCharacterExactEditing = Value
            _allowCharacterExactEditing = Value
        End Set
    End Property

    <GlobalizedPropertyAttribute("Horizontal", Cat:="KatMisc", Description:="HorizontalDescription")> _
    Public Property Horizontal() As Boolean
        Get
            ' Read from the form each time rather than from a cached field.
            Return (_cscValidationForm.TabsHorizontal)
        End Get
        Set(ByVal Value As Boolean)
            ' True puts the tabs at the top with horizontal text; False moves them to the left
            ' side.
            If Value = True Then
                _ultraTabControl.TabOrientation = Infragistics.Win.UltraWinTabs.TabOrientation.TopLeft
                _ultraTabControl.TextOrientation = Infragistics.Win.UltraWinTabs.TextOrientation.Horizontal
            Else
                _ultraTabControl.TabOrientation = Infragistics.Win.UltraWinTabs.TabOrientation.LeftTop
                _ultraTabControl.TextOrientation = CType(4, Infragistics.Win.UltraWinTabs.TextOrientation)
            End If

            _cscValidationForm.TabsHorizontal = Value

        End Set
    End Property

    <GlobalizedPropertyAttribute("ShowTabHeaderFieldDetails", Cat:="KatMisc", Description:="ShowTabHeaderFieldDetailsDescription")> _
    Public Property ShowTabHeaderFieldDetails() As Boolean
        Get
            ' No cached field exists; the form holds the only copy of this value.
            Return (_cscValidationForm.ShowTabHeaderFieldDetails)
        End Get
        Set(ByVal Value As Boolean)
            _cscValidationForm.ShowTabHeaderFieldDetails = Value
        End Set
    End Property

End Class 
