' Offers the entries of g_Dictionaries as a fixed drop-down list for a property grid. Because the
' list is exclusive, only those values can be chosen.
Imports System.ComponentModel
Imports System.Design
Imports Galtarix.Shared

Public Class Dictionaries
    Inherits GlobalizedObject

    Public Sub New()
        Call MyBase.New()
    End Sub

    Public Overrides Function GetStandardValues(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.ComponentModel.TypeConverter.StandardValuesCollection
        ' The list is built from g_Dictionaries each time it is asked for, so it shows the
        ' collection's current contents.
        Return New System.ComponentModel.TypeConverter.StandardValuesCollection(g_Dictionaries)
    End Function

    Public Overrides Function GetStandardValuesExclusive(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
        Return True
    End Function

    Public Overrides Function GetStandardValuesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
        Return True
    End Function

End Class
