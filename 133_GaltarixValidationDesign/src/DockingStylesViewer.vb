' Supplies a fixed list of localized docking choices (default, left, right, top, bottom) as the
' standard values a property grid offers for a property. GetStandardValues hands the list to the
' grid, and the two overrides that return True make it a drop-down limited to those entries.
Imports Galtarix.Shared

Public Class DockingStylesViewer
    Inherits GlobalizedObject

    ''' <summary>
    ''' Initializes a new instance of the <see cref="DockingStylesViewer"/> class.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' The entries are read from resources when the instance is built, and the grid lists them in
    ''' this order.
    ''' </summary>
    Private ReadOnly _dockingStylesViewer As String() = {My.Resources.clsPanelViewerSettings_lng._Default, My.Resources.clsPanelViewerSettings_lng.Left, My.Resources.clsPanelViewerSettings_lng.Right, My.Resources.clsPanelViewerSettings_lng.Top, My.Resources.clsPanelViewerSettings_lng.Bottom}

    ''' <summary>
    ''' Gets the standard values.
    ''' </summary>
    ''' <param name="context">The context.</param>
    ''' <returns></returns>
    Public Overrides Function GetStandardValues(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.ComponentModel.TypeConverter.StandardValuesCollection
        Return New System.ComponentModel.TypeConverter.StandardValuesCollection(_dockingStylesViewer)
    End Function

    Public Overrides Function GetStandardValuesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
        Return True
    End Function

    ''' <summary>
    ''' True means only the listed entries are accepted, not free text.
    ''' </summary>
    Public Overrides Function GetStandardValuesExclusive(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
        Return True
    End Function
End Class
