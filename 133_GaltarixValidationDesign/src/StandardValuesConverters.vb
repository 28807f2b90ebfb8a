Imports System.ComponentModel
Imports System.Drawing.Design
Imports Galtarix.Cascade.Project
Imports Galtarix.Shared

''' <summary>
''' Where a lookup button puts the wildcard in its query (None, First, Last, Both).
''' </summary>
Public Enum WildcardType
    None
    First
    Last
    Both
End Enum

''' <summary>
''' Property-grid helper that offers a fixed list of localized names as an exclusive drop-down, as
''' DockingStylesViewer does; the setters of the properties match the same names.
''' </summary>
Public MustInherit Class LocalizedValuesConverter
    Inherits GlobalizedObject

    Protected MustOverride Function Values(ByVal context As ITypeDescriptorContext) As String()

    Public Overrides Function GetStandardValues(ByVal context As ITypeDescriptorContext) As TypeConverter.StandardValuesCollection
        Return New TypeConverter.StandardValuesCollection(Values(context))
    End Function

    Public Overrides Function GetStandardValuesSupported(ByVal context As ITypeDescriptorContext) As Boolean
        Return True
    End Function

    Public Overrides Function GetStandardValuesExclusive(ByVal context As ITypeDescriptorContext) As Boolean
        Return True
    End Function
End Class

''' <summary>The default-language entry and the project's languages (clsMainSettings.ActiveLanguage).</summary>
Public Class ProjectLanguages
    Inherits LocalizedValuesConverter

    Protected Overrides Function Values(ByVal context As ITypeDescriptorContext) As String()
        Return GetLanguageNames(g_oProject)
    End Function
End Class

''' <summary>The separator styles of clsMainSettings.SeparatorStyle.</summary>
Public Class SeparatorStyle
    Inherits LocalizedValuesConverter

    Protected Overrides Function Values(ByVal context As ITypeDescriptorContext) As String()
        Return {My.Resources.clsSeparatorStyle_lng.None, My.Resources.clsSeparatorStyle_lng.HorizontalBar, My.Resources.clsSeparatorStyle_lng.Background}
    End Function
End Class

''' <summary>The fill styles of clsComboSettings.ComboStyle.</summary>
Public Class ComboStyles
    Inherits LocalizedValuesConverter

    Protected Overrides Function Values(ByVal context As ITypeDescriptorContext) As String()
        Return {My.Resources.clsComboStyles_lng.CscComboboxFillStyleFillInScript, My.Resources.clsComboStyles_lng.CscComboboxFillStyleFixedList, My.Resources.clsComboStyles_lng.CscComboboxFillStyleDictionary}
    End Function
End Class

''' <summary>Free or restricted content (clsComboSettings.ComboBehaviour).</summary>
Public Class ComboBehaviour
    Inherits LocalizedValuesConverter

    Protected Overrides Function Values(ByVal context As ITypeDescriptorContext) As String()
        Return {My.Resources.clsComboBehaviour_lng.FreeContent, My.Resources.clsComboBehaviour_lng.RestrictedContent}
    End Function
End Class

''' <summary>Standard or database lookup button (clsButtonSettings.Type).</summary>
Public Class ButtonTypes
    Inherits LocalizedValuesConverter

    Protected Overrides Function Values(ByVal context As ITypeDescriptorContext) As String()
        Return {My.Resources.clsButtonSettings_lng.CscValidationButtonTypeStandard, My.Resources.clsButtonSettings_lng.CscValidationButtonTypeDBLookup}
    End Function
End Class

''' <summary>The connection types of LookupSettings.ConnectionType.</summary>
Public Class ConnectionTypes
    Inherits LocalizedValuesConverter

    Protected Overrides Function Values(ByVal context As ITypeDescriptorContext) As String()
        Return {My.Resources.clsDBLookupSettings_lng.None, My.Resources.clsDBLookupSettings_lng.FuzzyDB, My.Resources.clsDBLookupSettings_lng.SQLDatabase, My.Resources.clsDBLookupSettings_lng.Alternatives, My.Resources.clsDBLookupSettings_lng.AssociativeSearchDatabase}
    End Function
End Class

''' <summary>The wildcard positions of LookupSettings.ConfigurableWildcharts.</summary>
Public Class Wildcards
    Inherits LocalizedValuesConverter

    Protected Overrides Function Values(ByVal context As ITypeDescriptorContext) As String()
        Return {My.Resources.clsDBLookupSettings_lng.None, My.Resources.clsDBLookupSettings_lng.First, My.Resources.clsDBLookupSettings_lng.Last, My.Resources.clsDBLookupSettings_lng.Both}
    End Function
End Class

''' <summary>
''' The data sources of LookupSettings.DataSource for its connection type: the class's table
''' locators for alternatives, else the project's databases of the matching type.
''' </summary>
Public Class DataSources
    Inherits LocalizedValuesConverter

    Protected Overrides Function Values(ByVal context As ITypeDescriptorContext) As String()
        Dim settings As LookupSettings = DirectCast(context.Instance, LookupSettings)
        Dim sources As String() = Nothing
        Select Case settings.DataSourceType
            Case DbLookupSource.Alternatives
                sources = GetDataSources(settings.CscClass)
            Case DbLookupSource.FuzzyDb
                sources = GetDataSources(settings.CscProject, CscDatabaseType.CscFUZZYLocalType)
            Case DbLookupSource.SqlDatabase
                sources = GetDataSources(settings.CscProject, CscDatabaseType.CscSQLType)
            Case DbLookupSource.AssociateSearch
                sources = GetDataSources(settings.CscProject, CscDatabaseType.CscAssociativeSearchType)
        End Select
        If sources Is Nothing Then Return New String() {}
        Return sources
    End Function
End Class

''' <summary>The docking places of the selection pane (clsPanelSelectionSettings.Docking).</summary>
Public Class DockingStylesInPlace
    Inherits LocalizedValuesConverter

    Protected Overrides Function Values(ByVal context As ITypeDescriptorContext) As String()
        Return {My.Resources.clsPanelViewerSettings_lng._Default, My.Resources.clsPanelViewerSettings_lng.Top, My.Resources.clsPanelViewerSettings_lng.Bottom}
    End Function
End Class

''' <summary>The column styles of TableColumn.Style.</summary>
Public Class TableColumnStyles
    Inherits LocalizedValuesConverter

    Protected Overrides Function Values(ByVal context As ITypeDescriptorContext) As String()
        Return {My.Resources.clsTableSettings_lng.CscValidationTableColumnStyleStandard, My.Resources.clsTableSettings_lng.CscValidationTableColumnStyleCheckbox, My.Resources.clsTableSettings_lng.CscValidationTableColumnStyleCombobox}
    End Function
End Class

''' <summary>The masking colours of MaskingSettings.Color.</summary>
Public Class MaskingColor
    Inherits LocalizedValuesConverter

    Protected Overrides Function Values(ByVal context As ITypeDescriptorContext) As String()
        Return {My.Resources.clsMaskingColor_lng.Black, My.Resources.clsMaskingColor_lng.White}
    End Function
End Class

''' <summary>
''' Shows a combo box's fixed values (clsComboSettings.Values) in the grid as one line, the values
''' joined by the item delimiter; its editor edits the array itself.
''' </summary>
Public Class ValuesConverter
    Inherits TypeConverter

    Public Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As Type) As Object
        If destinationType Is GetType(String) AndAlso TypeOf value Is String() Then
            Dim delimiter As String = ";"
            If context IsNot Nothing AndAlso TypeOf context.Instance Is clsComboSettings Then delimiter = DirectCast(context.Instance, clsComboSettings).ComboItemsDelimiter
            Return String.Join(delimiter, DirectCast(value, String()))
        End If
        Return MyBase.ConvertTo(context, culture, value, destinationType)
    End Function
End Class

''' <summary>
''' Editor of the masked areas (MaskingSettings.Zones): they are drawn on the document, so the grid
''' offers no editor for them.
''' </summary>
Public Class IxlanoSuperEditorThatDoesNothingEspeciallyNotShowStupidCollectionEditor
    Inherits UITypeEditor

    Public Overrides Function GetEditStyle(ByVal context As ITypeDescriptorContext) As UITypeEditorEditStyle
        Return UITypeEditorEditStyle.None
    End Function
End Class
