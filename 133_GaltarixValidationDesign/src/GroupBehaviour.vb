' Supplies the property grid's Behaviour drop-down. The four localized behaviour names are
' returned as the standard values. Both flags return True, so the grid shows this list and accepts
' only its entries. clsGroupSettings maps these same strings to and from the stored group
' behaviour.
Imports Galtarix.Shared

Public Class GroupBehaviour
    Inherits GlobalizedObject

    ''' <summary>
    ''' The array order is the order the drop-down shows. Each string must match a case in
    ''' clsGroupSettings.Behaviour exactly, because that setter compares the text itself.
    ''' </summary>
    Private _behaviours() As String = New String(3) { _
                My.Resources.clsGroupBehaviour_lng.AlwaysOpen, _
                My.Resources.clsGroupBehaviour_lng.AlwaysClosed, _
                My.Resources.clsGroupBehaviour_lng.OpenWhenInvalid, _
                My.Resources.clsGroupBehaviour_lng.OpenWhenFilled _
                }

    Public Overrides Function GetStandardValues(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.ComponentModel.TypeConverter.StandardValuesCollection
        Return New System.ComponentModel.TypeConverter.StandardValuesCollection(_behaviours)
    End Function

    Public Overrides Function GetStandardValuesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
        Return True
    End Function

    Public Overrides Function GetStandardValuesExclusive(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
        Return True
    End Function

End Class
