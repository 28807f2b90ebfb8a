Option Strict Off
Option Explicit On

Imports System.Resources

<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"),  _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
Friend Class ctlDocEditor_lng
    
    Private Shared resourceMan As Global.System.Resources.ResourceManager
    
    Private Shared resourceCulture As Global.System.Globalization.CultureInfo
    
    Friend Sub New()
        MyBase.New()
    End Sub
    
    '<summary>
    '  Returns the cached ResourceManager instance used by this class.
    '</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
        Get
            If Object.ReferenceEquals(resourceMan, Nothing) Then
                Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.ProjectExtension.ctlDocEditor_lng", GetType(ctlDocEditor_lng).Assembly)
                resourceMan = temp
            End If
            Return resourceMan
        End Get
    End Property
    
    '<summary>
    '  Overrides the current thread's CurrentUICulture property for all
    '  resource lookups using this strongly typed resource class.
    '</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
        Get
            Return resourceCulture
        End Get
        Set
            resourceCulture = value
        End Set
    End Property
    
    Friend Shared ReadOnly Property Credit() As String
        Get
            Return ResourceManager.GetString("Credit", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property CustomerID() As String
        Get
            Return ResourceManager.GetString("CustomerID", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property DefaultHeaderLabel() As String
        Get
            Return ResourceManager.GetString("DefaultHeaderLabel", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Discount() As String
        Get
            Return ResourceManager.GetString("Discount", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property ErrorZoneUsedInField() As String
        Get
            Return ResourceManager.GetString("ErrorZoneUsedInField", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Field() As String
        Get
            Return ResourceManager.GetString("Field", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property InvoiceDate() As String
        Get
            Return ResourceManager.GetString("InvoiceDate", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property InvoiceNumber() As String
        Get
            Return ResourceManager.GetString("InvoiceNumber", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property LieferantenID() As String
        Get
            Return ResourceManager.GetString("LieferantenID", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property LieferantenName() As String
        Get
            Return ResourceManager.GetString("LieferantenName", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property NetAmount() As String
        Get
            Return ResourceManager.GetString("NetAmount", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property OrderDate() As String
        Get
            Return ResourceManager.GetString("OrderDate", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property OrderNumber() As String
        Get
            Return ResourceManager.GetString("OrderNumber", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Packaging() As String
        Get
            Return ResourceManager.GetString("Packaging", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Postage() As String
        Get
            Return ResourceManager.GetString("Postage", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property SubTotal() As String
        Get
            Return ResourceManager.GetString("SubTotal", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property SupplierName() As String
        Get
            Return ResourceManager.GetString("SupplierName", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property TooltipKeywordInfo() As String
        Get
            Return ResourceManager.GetString("TooltipKeywordInfo", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Total() As String
        Get
            Return ResourceManager.GetString("Total", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property TotalCurrency() As String
        Get
            Return ResourceManager.GetString("TotalCurrency", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Value() As String
        Get
            Return ResourceManager.GetString("Value", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property VATAmount1() As String
        Get
            Return ResourceManager.GetString("VATAmount1", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property VATAmount2() As String
        Get
            Return ResourceManager.GetString("VATAmount2", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property VATRate1() As String
        Get
            Return ResourceManager.GetString("VATRate1", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property VATRate2() As String
        Get
            Return ResourceManager.GetString("VATRate2", resourceCulture)
        End Get
    End Property
End Class
