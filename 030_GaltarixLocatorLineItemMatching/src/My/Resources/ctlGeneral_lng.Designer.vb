Option Strict On
Option Explicit On


Namespace My.Resources

    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Friend Class ctlGeneral_lng

        Private Shared resourceMan As Global.System.Resources.ResourceManager

        Private Shared resourceCulture As Global.System.Globalization.CultureInfo

        Friend Sub New()
        End Sub

        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.Locator.LineItemMatching.ctlGeneral_lng", GetType(ctlGeneral_lng).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        Friend Shared ReadOnly Property DefAmountFormatter() As String
            Get
                Return ResourceManager.GetString("DefAmountFormatter", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Default_none() As String
            Get
                Return ResourceManager.GetString("Default_none", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DefPercentageFormatter() As String
            Get
                Return ResourceManager.GetString("DefPercentageFormatter", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property epCountry() As String
            Get
                Return ResourceManager.GetString("epCountry", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Error_LocatorIsUsed() As String
            Get
                Return ResourceManager.GetString("Error_LocatorIsUsed", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Tooltip_FormatterProperties() As String
            Get
                Return ResourceManager.GetString("Tooltip_FormatterProperties", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Warning_OverPriceDifference() As String
            Get
                Return ResourceManager.GetString("Warning_OverPriceDifference", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Warning_UnderPriceDifference() As String
            Get
                Return ResourceManager.GetString("Warning_UnderPriceDifference", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
