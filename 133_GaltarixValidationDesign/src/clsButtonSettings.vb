' Backs the property grid for one validation button, or for several selected ones, and keeps the
' grid's values, the on-screen ValButton control and the ICscValidationButton model behind it in
' step. One of the Init overloads must run before any property is read or set, because every
' setter goes through _validationButton. Most setters write straight to the model, and some write
' to the control as well. Shortcut translates text through a ButtonShortcut instance. The Type
' setter rebuilds or drops the lookup settings through InitDBLookupSettings, which also toggles
' whether that property is shown.
Imports Galtarix.Cascade.Project
Imports System.ComponentModel
Imports System.Windows.Forms

Public Class clsButtonSettings

    Inherits Galtarix.Shared.GlobalizedObject

    Private _location As Point
    Private _size As Size
    Private _validationButton As ValButton
    Private _cscValidationForm As CscValidationForm = Nothing
    Private _cscFolderValidationPanel As CscFolderValidationPanel = Nothing
    Private _cscLocalizationsText As CscLocalizations
    Private _isDBLookupButton As Boolean = False
    Private _localizedShortcut As String
    Private _anchorStyle As System.Windows.Forms.AnchorStyles
    ''' <summary>
    ''' Starts as the standard type text, so a button set up by the four-argument Init has no lookup
    ''' settings until Type is changed.
    ''' </summary>
    Private _type As String = My.Resources.clsButtonSettings_lng.CscValidationButtonTypeStandard
    Private _dbLookupSettings As LookupSettings
    Private _cscProject As CscProject
    Private _cscClass As CscClass

    Private ReadOnly _buttonShortCuts As ButtonShortcut = New ButtonShortcut

    ''' <summary>
    ''' The info argument is not used; the call only raises the button's modified notification.
    ''' </summary>
    Public Sub Modified(info As String)
        _validationButton.FireModified()
    End Sub

    Friend Property TextLocalizations() As CscLocalizations
        Get
            Return _cscLocalizationsText
        End Get
        Set(value As CscLocalizations)
            _cscLocalizationsText = value
        End Set
    End Property

    Friend Property IsDBLookupButton() As Boolean
        Get
            Return _isDBLookupButton
        End Get
        Set(value As Boolean)
            _isDBLookupButton = value
        End Set
    End Property

    ''' <summary>
    ''' A database lookup button: its type name (the DB lookup type) makes InitDBLookupSettings
    ''' build its lookup settings for the form's class and project.
    ''' </summary>
    Public Sub Init(ByVal oButton As ValButton, ByVal type As String, ByVal cscValidationForm As CscValidationForm, ByVal cscFolderValidationPanel As CscFolderValidationPanel, ByVal cscProject As CscProject, ByVal cscClass As CscClass, ByVal bMultiSelection As Boolean)
        ' Project and class are stored first because InitDBLookupSettings passes them to the
        ' lookup settings. The shorter Init must run before InitDBLookupSettings, since it sets
        ' the button and form those settings also need and hides the property that
        ' InitDBLookupSettings may show again.
        _cscProject = cscProject
        _cscClass = cscClass
        Init(oButton, cscValidationForm, cscFolderValidationPanel, bMultiSelection)
        ' The field is set directly rather than through the Type property, so the model's type is
        ' not written here.
        _type = type
        InitDBLookupSettings()
    End Sub

    ''' <summary>
    ''' Takes the button, the form or folder panel that holds it (the other one is Nothing) and the
    ''' button's current values. A name belongs to one button, so with several items selected the
    ''' grid leaves it out.
    ''' </summary>
    Public Sub Init(ByVal oButton As ValButton, ByVal cscValidationForm As CscValidationForm, ByVal cscFolderValidationPanel As CscFolderValidationPanel, ByVal bMultiSelection As Boolean)
        _validationButton = oButton
        _cscValidationForm = cscValidationForm
        _cscFolderValidationPanel = cscFolderValidationPanel
        _location = oButton.Location
        _size = oButton.Size
        Dim validationButton As ICscValidationButton = CType(oButton.GetValidationButton(), ICscValidationButton)
        ' The model keeps anchoring as an integer, and it is cast to AnchorStyles for the grid.
        _anchorStyle = CType(validationButton.Anchoring, AnchorStyles)
        _cscLocalizationsText = validationButton.TextLocalizations
        ' The model stores a code such as "F5", while the grid shows its localized text; an
        ' unknown code shows a message and leaves the field empty.
        _localizedShortcut = _buttonShortCuts.GetLocalizedShortCutString(validationButton.Shortcut)
        PropertyCommands.ItemByName("Name").Visible = Not bMultiSelection
        ' Hidden by default; only InitDBLookupSettings turns it on, and only for a lookup button.
        PropertyCommands.ItemByName("DBLookupSettings").Visible = False
        SetResourceManager(My.Resources.clsButtonSettings_lng.ResourceManager)
    End Sub

    ' Dynamically initialize the DBLookupSettings structure based on button type
    ' Only initialize for DBLookup buttons

    Private Sub InitDBLookupSettings()
        ' if changing to DBLookup button type, initialize
        If (_type = My.Resources.clsButtonSettings_lng.CscValidationButtonTypeDBLookup) Then

            ' A new object is built on each call from the current button, form, project and class,
            ' and the else branch discards it, so switching away from the lookup type and back
            ' does not keep earlier edits.
            _dbLookupSettings = New LookupSettings
            _dbLookupSettings.EndInit()

            _dbLookupSettings.Init(_validationButton, Me, _cscValidationForm, _cscProject, _cscClass)

            PropertyCommands.ItemByName("DBLookupSettings").Visible = True
            ' otherwise set to null
        Else
            _dbLookupSettings = Nothing
            PropertyCommands.ItemByName("DBLookupSettings").Visible = False
        End If
    End Sub

    <Galtarix.Shared.GlobalizedPropertyAttribute("DBLookupSettings_Name", Cat:="KatMisc", Description:="DBLookupSettings_Desc")>
    Public Property DBLookupSettings() As LookupSettings
        Get
            Return _dbLookupSettings
        End Get
        Set(value As LookupSettings)
            _dbLookupSettings = value
        End Set
    End Property

    <Galtarix.Shared.GlobalizedPropertyAttribute("Anchoring", Cat:="KatMisc", Description:="AnchoringDescription")>
    Public Property Anchoring() As System.Windows.Forms.AnchorStyles
        Get
            Return _anchorStyle
        End Get
        Set(ByVal value As System.Windows.Forms.AnchorStyles)
            _anchorStyle = value

            ' Both the model, as an integer, and the displayed control get the new value, so the
            ' two agree.
            CType(_validationButton.GetValidationButton(), ICscValidationButton).Anchoring = CInt(value)
            _validationButton.Anchor = value
        End Set
    End Property

    ''' <summary>
    ''' Browsable(False) keeps this property out of the grid, so changes come from code.
    ''' </summary>
    <Browsable(False)>
    <Category("General")>
    <TypeConverter(GetType(ButtonTypes))>
    <Galtarix.Shared.GlobalizedPropertyAttribute("Type", Cat:="KatMisc", Description:="Button type")>
    Public Property Type() As String
        Get
            Return _type
        End Get
        Set(ByVal value As String)
            _type = value

            ' A text that matches neither type leaves the model's type unchanged, but _type still
            ' changes, and InitDBLookupSettings then drops any lookup settings.
            If (value = My.Resources.clsButtonSettings_lng.CscValidationButtonTypeStandard) Then
                CType(_validationButton.GetValidationButton(), ICscValidationButton).Type = CscValidationButtonType.CscValidationButtonTypeStandard
            ElseIf (value = My.Resources.clsButtonSettings_lng.CscValidationButtonTypeDBLookup) Then
                CType(_validationButton.GetValidationButton(), ICscValidationButton).Type = CscValidationButtonType.CscValidationButtonTypeDBLookup
            End If

            InitDBLookupSettings()
        End Set

    End Property

    <TypeConverter(GetType(ButtonShortcut))>
    <Category("General")>
    <Galtarix.Shared.GlobalizedPropertyAttribute("Shortcut", Cat:="KatMisc", Description:="ShortcutDescription")>
    Public Property Shortcut() As String
        Get
            Return _localizedShortcut
        End Get
        Set(ByVal value As String)
            _localizedShortcut = value
            ' The grid lets the user pick only from ButtonShortcut's list, and
            ' GetNotLocalizedShortCut turns the pick back into the code the model stores; text not
            ' in the list stores an empty code.
            CType(_validationButton.GetValidationButton(), ICscValidationButton).Shortcut = _buttonShortCuts.GetNotLocalizedShortCut(value)
        End Set
    End Property


    <Galtarix.Shared.GlobalizedPropertyAttribute("Text", Cat:="KatMisc", Description:="TextDescription")>
    <Editor(GetType(clsLocalizations), GetType(System.Drawing.Design.UITypeEditor))>
    Public Property Text() As String
        Get
            Return CType(_validationButton.GetValidationButton(), ICscValidationButton).Text
        End Get
        Set(ByVal value As String)
            ' Updates the control's displayed caption as well as the model's text.
            _validationButton.SetText(value)
            CType(_validationButton.GetValidationButton(), ICscValidationButton).Text = value
        End Set
    End Property

    <Galtarix.Shared.GlobalizedPropertyAttribute("Name", Cat:="KatMisc", Description:="NameDescription")>
    Public Property Name() As String
        Get
            Return CType(_validationButton.GetValidationButton(), ICscValidationButton).Name
        End Get

        Set(ByVal value As String)

            If value Is Nothing OrElse value.Length = 0 Then   ' reject empty strings
                MsgBox(My.Resources.clsButtonSettings_lng.Invalid_name, MsgBoxStyle.OkOnly, m_sMsgBoxTitle)

            ElseIf (_cscValidationForm IsNot Nothing AndAlso _cscValidationForm.ButtonNameExists(value)) Then

                MsgBox(My.Resources.clsButtonSettings_lng.Name_exists, MsgBoxStyle.OkOnly, m_sMsgBoxTitle)

            ElseIf (_cscFolderValidationPanel IsNot Nothing AndAlso _cscFolderValidationPanel.ButtonNameExists(value)) Then

                MsgBox(My.Resources.clsButtonSettings_lng.Name_exists, MsgBoxStyle.OkOnly, m_sMsgBoxTitle)

            Else
                ' Only a non-empty name that is unused in the button's form or folder panel
                ' reaches the model. On rejection the old name stays, and the getter reads it back
                ' from the model.
                CType(_validationButton.GetValidationButton(), ICscValidationButton).Name = value
            End If

        End Set
    End Property

    <Galtarix.Shared.GlobalizedPropertyAttribute("Size", Cat:="KatMisc", Description:="SizeDescription")>
    <System.ComponentModel.ReadOnly(True)>
    Public Property Size() As Size
        Get
            Return _size
        End Get
        Set(ByVal value As Size)
            ' Size and Location are read-only in the grid and copied once at Init; setting them
            ' changes only these fields, not the control.
            _size = value
        End Set
    End Property

    <Galtarix.Shared.GlobalizedPropertyAttribute("Location", Cat:="KatMisc", Description:="LocationDescription")>
    <System.ComponentModel.ReadOnly(True)>
    Public Property Location() As System.Drawing.Point
        Get
            Return _location
        End Get
        Set(ByVal value As System.Drawing.Point)
            _location = value
        End Set
    End Property

    <Galtarix.Shared.GlobalizedPropertyAttribute("RTL", Cat:="KatMisc", Description:="RTLDescription")>
    Public Property RTL() As Boolean
        Get
            ' Read and written straight through to the model, with no copy kept here.
            Return CType(_validationButton.GetValidationButton(), ICscValidationButton).RTL
        End Get
        Set(ByVal value As Boolean)
            CType(_validationButton.GetValidationButton(), ICscValidationButton).RTL = value
        End Set
    End Property

End Class
