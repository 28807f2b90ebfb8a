' Supplies a property grid with a fixed drop-down of six localized zoom-style labels, read from
' the viewer settings resources. Because the values are exclusive, an editor using this converter
' offers only these labels and accepts no free text.
Option Strict On
Option Explicit On

Imports Galtarix.Shared
Imports System.ComponentModel
Imports System.Collections

Public Class ZoomStylesViewer
  Inherits GlobalizedObject

  ''' <summary>
  ''' Filled per instance from resource strings, and their order here is the order shown in the
  ''' drop-down.
  ''' </summary>
  Private ReadOnly _zoomStylesViewer() As String = {My.Resources.clsPanelViewerSettings_lng.FitToWidth, My.Resources.clsPanelViewerSettings_lng.BestFit, My.Resources.clsPanelViewerSettings_lng.ZoomToFPTL, _
                                            My.Resources.clsPanelViewerSettings_lng.ZoomToFPTR, My.Resources.clsPanelViewerSettings_lng.ZoomToFPBL, My.Resources.clsPanelViewerSettings_lng.ZoomToFPBR}
  Public Overrides Function GetStandardValues(ByVal context As ITypeDescriptorContext) As TypeConverter.StandardValuesCollection
    Return New TypeConverter.StandardValuesCollection(CType(_zoomStylesViewer, ICollection))
  End Function
  Public Overrides Function GetStandardValuesSupported(ByVal context As ITypeDescriptorContext) As Boolean
    Return True
  End Function
  Public Overrides Function GetStandardValuesExclusive(ByVal context As ITypeDescriptorContext) As Boolean
    Return True
  End Function

End Class
