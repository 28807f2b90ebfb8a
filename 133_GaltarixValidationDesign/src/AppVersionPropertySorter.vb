' Orders the child properties shown under an expandable grid entry and blanks the entry's one-line
' text. GetProperties pairs each property descriptor's name with the number from its
' PropertyOrderAttribute, sorts those PropertyOrderPair objects through their CompareTo, and
' passes the resulting name list to PropertyDescriptorCollection.Sort. PropertyOrderAttribute only
' carries the number, and PropertyOrderPair supplies the ordering rule.
Imports System.ComponentModel

Friend Class AppVersionPropertySorter
    Inherits ApplicationVersionConverter

    Public Overrides Function GetPropertiesSupported(context As ITypeDescriptorContext) As Boolean
        Return True
    End Function

    Public Overrides Function GetProperties(context As ITypeDescriptorContext, value As Object, attributes() As Attribute) As PropertyDescriptorCollection
        Dim orderedProperties As ArrayList
        Dim pdc As PropertyDescriptorCollection = TypeDescriptor.GetProperties(value, attributes)
        orderedProperties = New ArrayList()
        Dim propertyNames As ArrayList
        Dim attr As Attribute
        Dim pd As PropertyDescriptor
        Dim poa As PropertyOrderAttribute
        Dim pop As PropertyOrderPair

        ' Properties without the attribute get order 0, so they sort after negative orders and
        ' before positive ones.
        For Each pd In pdc
            attr = pd.Attributes(GetType(PropertyOrderAttribute))
            If attr IsNot Nothing Then
                poa = CType(attr, PropertyOrderAttribute)
                orderedProperties.Add(New PropertyOrderPair(pd.Name, poa.Order))
            Else
                orderedProperties.Add(New PropertyOrderPair(pd.Name, 0))
            End If
        Next

        ' Example: A with order 2, B with no attribute and C with order 1 sort as B, C, A; equal
        ' orders fall back to the names.
        orderedProperties.Sort()

        propertyNames = New ArrayList()
        For Each pop In orderedProperties
            propertyNames.Add(pop.Name)
        Next

        ' Sort returns a new collection arranged in the given name order.
        Return pdc.Sort(CType(propertyNames.ToArray(GetType(String)), String()))
    End Function

    Public Overrides Function ConvertTo(context As ITypeDescriptorContext, culture As System.Globalization.CultureInfo, value As Object, destinationType As System.Type) As Object
        ' Any conversion to String gives an empty string, so the collapsed row shows no summary
        ' text; other target types go to the base converter.
        If destinationType.Equals(GetType(String)) Then
            Return String.Empty
        End If
        Return MyBase.ConvertTo(context, culture, value, destinationType)
    End Function
End Class

<AttributeUsage(AttributeTargets.Property)>
Public Class PropertyOrderAttribute
    Inherits Attribute

    Private _order As Integer

    Public Sub New(order As Integer)
        _order = order
    End Sub

    Public ReadOnly Property Order() As Integer
        Get
            Return _order
        End Get
    End Property
End Class

Public Class PropertyOrderPair
    Implements IComparable

    Private _order As Integer
    Private _name As String

    Public ReadOnly Property Name() As String
        Get
            Return _name
        End Get
    End Property

    Public Sub New(name As String, order As Integer)
        _order = order
        _name = name
    End Sub

    ''' <summary>
    ''' Lower order sorts first, and ties use culture-sensitive String.Compare on the names. obj
    ''' must be a PropertyOrderPair or the cast throws.
    ''' </summary>
    Public Function CompareTo(obj As Object) As Integer Implements IComparable.CompareTo
        Dim otherOrder As Integer = CType(obj, PropertyOrderPair)._order
        If otherOrder = _order Then
            Dim otherName As String = CType(obj, PropertyOrderPair)._name
            Return String.Compare(_name, otherName)
        ElseIf otherOrder > _order Then
            Return -1
        End If
        Return 1
    End Function
End Class
