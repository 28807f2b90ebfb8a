' Exposes one combo box's validation settings as editable grid properties. Init copies the values
' from a CscValidationComboSettings object into local fields, and every setter writes to both its
' field and that object. ArrangeProperties runs after Init and after any change to the fill style,
' behaviour or description option. It decides which of the other properties are visible or
' read-only. ComboValuesDelimiterConverter limits the values delimiter typed into the grid to
' exactly one character.
Imports System.ComponentModel
Imports Galtarix.Shared
Imports Galtarix.Cascade.Project

Imports Galtarix.Validation.Design.My.Resources

''' <summary>
''' Adds no members, so it behaves exactly as ExpandableObjectConverter.
''' </summary>
Friend Class ApplicationVersionConverter
    Inherits ExpandableObjectConverter

End Class

<TypeConverter(GetType(AppVersionPropertySorter))> _
Public Class clsComboSettings
    Inherits GlobalizedObject

    Private _strings As String()
    Private _style As String
    Private _dictionary As String
    Private _cscValidationComboSettings As CscValidationComboSettings
    Private _delimiter As String
    Private _descriptionDelimiter As String
    Private _displayDelimiter As String
    ''' <summary>
    ''' Holds the localized behaviour label, either the FreeContent or the RestrictedContent text,
    ''' rather than a Boolean; ComboBehaviour compares against these same texts.
    ''' </summary>
    Private _freeContent As String
    Private _useDescriptions As Boolean
    Private _showDescriptionandValue As Boolean
    Private _sortByDescription As Boolean
    ''' <summary>
    ''' Read only by the ComboValuesDelimiter getter, to find the dictionary named in the settings.
    ''' </summary>
    Private _cscProject As CscProject = Nothing

    Public Sub New()

    End Sub

    Public Sub Init(ByVal project As CscProject, ByVal comboSettings As CscValidationComboSettings)
        _cscProject = project
        _cscValidationComboSettings = comboSettings
        _strings = _cscValidationComboSettings.GetStrings
        _dictionary = _cscValidationComboSettings.DictionaryName
        _delimiter = _cscValidationComboSettings.ItemDelimiter
        _descriptionDelimiter = _cscValidationComboSettings.ValueDelimiter
        _displayDelimiter = _cscValidationComboSettings.DisplayDelimiter
        _useDescriptions = _cscValidationComboSettings.UseDescriptions
        _sortByDescription = _cscValidationComboSettings.SortByDescription
        _showDescriptionandValue = _cscValidationComboSettings.ShowValueAndDescription
        ' Turns the Boolean FreeContent flag into the localized label that the ComboBehaviour
        ' property shows and accepts.
        If _cscValidationComboSettings.FreeContent Then
            _freeContent = clsComboBehaviour_lng.FreeContent
        Else
            _freeContent = clsComboBehaviour_lng.RestrictedContent
        End If
        ' Uses the enum member's name as the resource key, so the grid shows a localized style
        ' label instead of the raw enum value.
        _style = clsComboStyles_lng.ResourceManager.GetString(_cscValidationComboSettings.FillStyle.ToString)
        ArrangeProperties()
        SetResourceManager(clsComboStyles_lng.ResourceManager)
    End Sub

    ''' <summary>
    ''' Does nothing while PropertyCommands is empty. Free content hides the five delimiter and
    ''' description properties. Otherwise the description option and the fill style decide which
    ''' properties can be edited.
    ''' </summary>
    Private Sub ArrangeProperties()

        Dim myPropertyCommands As PropertyCommands = PropertyCommands

        If myPropertyCommands.Count > 0 Then
            myPropertyCommands.ItemByName("ComboValuesDelimiter").Visible = Not _cscValidationComboSettings.FreeContent
            myPropertyCommands.ItemByName("ComboDisplayDelimiter").Visible = Not _cscValidationComboSettings.FreeContent
            myPropertyCommands.ItemByName("UseDescriptions").Visible = Not _cscValidationComboSettings.FreeContent
            myPropertyCommands.ItemByName("ShowDescriptionAndValue").Visible = Not _cscValidationComboSettings.FreeContent
            myPropertyCommands.ItemByName("SortByDescription").Visible = Not _cscValidationComboSettings.FreeContent

            ' The read-only flags below are set only when the description properties are visible.
            ' In free content mode they keep their last values.
            If myPropertyCommands.ItemByName("UseDescriptions").Visible Then
                ' The values delimiter stays editable only when descriptions are used and the fill
                ' style is not dictionary. Example: UseDescriptions True with the dictionary style
                ' makes it read-only, because the getter then reports the dictionary's own
                ' delimiter.
                myPropertyCommands.ItemByName("ComboValuesDelimiter").RReadOnly =
                    Not (_cscValidationComboSettings.UseDescriptions AndAlso _cscValidationComboSettings.FillStyle <> CscComboboxFillStyle.cscComboboxFillStyleDictionary)
                myPropertyCommands.ItemByName("ComboDisplayDelimiter").RReadOnly = Not _cscValidationComboSettings.UseDescriptions
                myPropertyCommands.ItemByName("ShowDescriptionAndValue").RReadOnly = Not _cscValidationComboSettings.UseDescriptions
                myPropertyCommands.ItemByName("SortByDescription").RReadOnly = Not _cscValidationComboSettings.UseDescriptions
            End If
            ' Exactly one source of items is editable per fill style: the item delimiter for
            ' fill-in-script, the dictionary name for dictionary, the values list for a fixed
            ' list.
            Select Case _cscValidationComboSettings.FillStyle
                Case CscComboboxFillStyle.cscComboboxFillStyleDictionary
                    myPropertyCommands.ItemByName("ComboItemsDelimiter").RReadOnly = True
                    myPropertyCommands.ItemByName("Dictionary").RReadOnly = False
                    myPropertyCommands.ItemByName("Values").RReadOnly = True
                Case CscComboboxFillStyle.cscComboboxFillStyleFillInScript
                    myPropertyCommands.ItemByName("ComboItemsDelimiter").RReadOnly = False
                    myPropertyCommands.ItemByName("Dictionary").RReadOnly = True
                    myPropertyCommands.ItemByName("Values").RReadOnly = True
                Case CscComboboxFillStyle.cscComboboxFillStyleFixedList
                    myPropertyCommands.ItemByName("ComboItemsDelimiter").RReadOnly = True
                    myPropertyCommands.ItemByName("Dictionary").RReadOnly = True
                    myPropertyCommands.ItemByName("Values").RReadOnly = False
            End Select
        End If
    End Sub
    <PropertyOrder(9)> _
    <GlobalizedProperty("Values", Description:="ValuesDescription", Cat:="KatMisc")> _
    <TypeConverter(GetType(ValuesConverter))> _
    <Editor("StringArrayEditor", "UITypeEditor")> _
    Public Property Values() As String()
        Get
            Return _strings
        End Get
        Set(ByVal value As String())
            ' Stores the new array locally and hands it to the settings object through SetStrings.
            _strings = value
            _cscValidationComboSettings.SetStrings(_strings)
        End Set
    End Property

    <GlobalizedProperty("Delim", Description:="DelimDescription", Cat:="KatMisc")> _
    <PropertyOrder(2)> _
    Public Property ComboItemsDelimiter() As String
        Get
            Return _delimiter
        End Get
        Set(ByVal value As String)
            ' The item delimiter must differ from the values delimiter. A clash only shows a
            ' warning and leaves both the old value and the settings object unchanged.
            If value = _descriptionDelimiter Then
                MessageBox.Show(clsComboStyles_lng.InvalidDelimiter, m_sMsgBoxTitle, _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Exclamation)
            Else
                _delimiter = value
                _cscValidationComboSettings.ItemDelimiter = value
            End If
        End Set
    End Property
    <PropertyOrder(5)> _
    <GlobalizedProperty("ValDelim", Description:="ValDelimDescription", Cat:="KatMisc")> _
    <TypeConverter(GetType(ComboValuesDelimiterConverter))> _
    Public Property ComboValuesDelimiter() As String
        Get


            ' Reports the dictionary's own DelimiterChars only when a project is set, the style is
            ' dictionary, and the named dictionary exists in it. In every other case, including an
            ' empty name or a missing dictionary, it falls back to the stored delimiter.
            If Not _cscProject Is Nothing AndAlso _cscValidationComboSettings.FillStyle = CscComboboxFillStyle.cscComboboxFillStyleDictionary AndAlso
                Not String.IsNullOrEmpty(_cscValidationComboSettings.DictionaryName) AndAlso
                _cscProject.Dictionaries.ItemExists(_cscValidationComboSettings.DictionaryName) Then
                Dim dic As CscDictionary = _cscProject.Dictionaries.ItemByName(_cscValidationComboSettings.DictionaryName)
                Return dic.DelimiterChars
            Else
                Return _descriptionDelimiter
            End If
        End Get
        Set(ByVal value As String)
            ' This is the mirror of the ComboItemsDelimiter check. A value equal to the item
            ' delimiter is rejected with a warning and nothing is stored.
            If value = _delimiter Then
                MessageBox.Show(clsComboStyles_lng.InvalidDelimiter, m_sMsgBoxTitle, _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Exclamation)
            Else
                _descriptionDelimiter = value
                _cscValidationComboSettings.ValueDelimiter = value
            End If
        End Set
    End Property
    <GlobalizedProperty("DisplayDelim", Description:="DisplayDelimDescription", Cat:="KatMisc")> _
    <PropertyOrder(6)> _
    Public Property ComboDisplayDelimiter() As String
        Get
            Return _displayDelimiter
        End Get
        Set(ByVal value As String)
            _displayDelimiter = value
            _cscValidationComboSettings.DisplayDelimiter = value
        End Set
    End Property
    <GlobalizedProperty("UseDesc", Description:="UseDescDescription", Cat:="KatMisc")> _
    <PropertyOrder(4)> _
    Public Property UseDescriptions As Boolean
        Get
            Return _useDescriptions
        End Get
        Set(ByVal value As Boolean)
            _useDescriptions = value
            _cscValidationComboSettings.UseDescriptions = value
            ' Re-evaluated because the read-only state of the values delimiter, display delimiter,
            ' description display and sort options depends on this flag.
            ArrangeProperties()
        End Set
    End Property
    <GlobalizedProperty("ShowDescVal", Description:="ShowDescValDescription", Cat:="KatMisc")> _
    <PropertyOrder(7)> _
    Public Property ShowDescriptionAndValue As Boolean
        Get
            Return _showDescriptionandValue
        End Get
        Set(ByVal value As Boolean)
            _showDescriptionandValue = value
            _cscValidationComboSettings.ShowValueAndDescription = value
        End Set
    End Property
    <GlobalizedProperty("SortByDesc", Description:="SortByDescDescription", Cat:="KatMisc")> _
    <PropertyOrder(8)> _
    Public Property SortByDescription As Boolean
        Get
            Return _sortByDescription
        End Get
        Set(ByVal value As Boolean)
            _sortByDescription = value
            _cscValidationComboSettings.SortByDescription = value
        End Set
    End Property

    <GlobalizedProperty("Dictionary", Description:="DictionaryDescription", Cat:="KatMisc")> _
    <PropertyOrder(3)> _
    <TypeConverter(GetType(Dictionaries))> _
    Public Property Dictionary() As String
        Get
            Return _dictionary
        End Get
        Set(ByVal value As String)
            _dictionary = value
            _cscValidationComboSettings.DictionaryName = value
        End Set
    End Property
    <GlobalizedProperty("ComboStyle", Description:="ComboStyleDescription", Cat:="KatMisc")> _
    <TypeConverter(GetType(ComboStyles))> _
    <PropertyOrder(0)> _
    Public Property ComboStyle() As String
        Get
            Return _style
        End Get
        Set(ByVal value As String)
            ' The label is stored even if it matches none of the cases below. In that case
            ' FillStyle keeps its previous value, so the shown style and the real style can
            ' differ.
            _style = value
            Select Case value
                Case (clsComboStyles_lng.CscComboboxFillStyleFillInScript)
                    _cscValidationComboSettings.FillStyle = CscComboboxFillStyle.cscComboboxFillStyleFillInScript
                Case (clsComboStyles_lng.CscComboboxFillStyleFixedList)
                    _cscValidationComboSettings.FillStyle = CscComboboxFillStyle.cscComboboxFillStyleFixedList
                Case (clsComboStyles_lng.CscComboboxFillStyleDictionary)
                    _cscValidationComboSettings.FillStyle = CscComboboxFillStyle.cscComboboxFillStyleDictionary
            End Select
            ' Needed so the item delimiter, dictionary and values properties switch their
            ' read-only state to the new style.
            ArrangeProperties()

        End Set
    End Property
    <PropertyOrder(1)> _
    <GlobalizedProperty("ComboBehaviour", Description:="ComboBehaviourDescription", Cat:="KatMisc")> _
    <TypeConverter(GetType(ComboBehaviour))> _
    <DefaultValue("")> _
    Public Property ComboBehaviour() As String
        Get
            Return _freeContent
        End Get
        Set(ByVal value As String)
            ' As with ComboStyle, an unrecognised label is stored but leaves the FreeContent flag
            ' unchanged.
            _freeContent = value
            Select Case value
                Case (clsComboBehaviour_lng.FreeContent)
                    _cscValidationComboSettings.FreeContent = True
                    ' Goes through the property rather than the field, so the settings object is
                    ' updated and ArrangeProperties runs. FreeContent is already True at that
                    ' point, so the description properties are hidden.
                    UseDescriptions = False
                Case (clsComboBehaviour_lng.RestrictedContent)
                    _cscValidationComboSettings.FreeContent = False
            End Select
            ArrangeProperties()
        End Set
    End Property

End Class

''' <summary>
''' Attached to ComboValuesDelimiter so that text entered in the grid is checked before the setter
''' sees it.
''' </summary>
Public Class ComboValuesDelimiterConverter
    Inherits TypeConverter
    Public Overrides Function CanConvertFrom(context As ITypeDescriptorContext, sourceType As Type) As Boolean
        If sourceType Is GetType(String) Then
            Return True
        End If
        Return MyBase.CanConvertFrom(context, sourceType)
    End Function
    Public Overrides Function ConvertFrom(context As ITypeDescriptorContext, culture As System.Globalization.CultureInfo, value As Object) As Object
        If TypeOf value Is String Then
            ' Exactly one character is allowed. For example, "," passes, while "" or ";;" throws a
            ' FormatException with the localized length message.
            If value.ToString.Length <> 1 Then
                Throw New FormatException(clsComboStyles_lng.InvalidLenght)
            End If
            Return value
        End If
        Return MyBase.ConvertFrom(context, culture, value)
    End Function

    Public Overrides Function ConvertTo(context As ITypeDescriptorContext, culture As System.Globalization.CultureInfo, value As Object, destinationType As Type) As Object
        If destinationType Is Nothing Then
            Throw New ArgumentNullException("destinationType")
        End If

        If destinationType Is GetType(String) Then
            ' Strings are returned unchanged for display, and any other destination type goes to
            ' the base converter.
            Return value
        End If

        Return MyBase.ConvertTo(context, culture, value, destinationType)
    End Function
End Class
