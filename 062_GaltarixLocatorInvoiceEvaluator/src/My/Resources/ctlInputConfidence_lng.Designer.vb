Option Strict On
Option Explicit On

Imports System

Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Class ctlInputConfidence_lng
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        Friend Sub New()
            MyBase.New()
        End Sub
        
        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.Locator.InvoiceEvaluator.ctlInputConfidence_lng", GetType(ctlInputConfidence_lng).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        Friend Shared ReadOnly Property ToolTip_Generic_Activated() As String
            Get
                Return ResourceManager.GetString("ToolTip_Generic_Activated", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ToolTip_Generic_Deactivated() As String
            Get
                Return ResourceManager.GetString("ToolTip_Generic_Deactivated", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ToolTip_InputThreshold() As String
            Get
                Return ResourceManager.GetString("ToolTip_InputThreshold", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ToolTip_RulesBased_Activated() As String
            Get
                Return ResourceManager.GetString("ToolTip_RulesBased_Activated", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ToolTip_RulesBased_Deactivated() As String
            Get
                Return ResourceManager.GetString("ToolTip_RulesBased_Deactivated", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ToolTip_Specific_Activated() As String
            Get
                Return ResourceManager.GetString("ToolTip_Specific_Activated", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ToolTip_Specific_Deactivated() As String
            Get
                Return ResourceManager.GetString("ToolTip_Specific_Deactivated", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ToolTip_UseConditionCheck() As String
            Get
                Return ResourceManager.GetString("ToolTip_UseConditionCheck", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ToolTip_UseConditionEmpty() As String
            Get
                Return ResourceManager.GetString("ToolTip_UseConditionEmpty", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ToolTip_UseConditionEqual() As String
            Get
                Return ResourceManager.GetString("ToolTip_UseConditionEqual", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
