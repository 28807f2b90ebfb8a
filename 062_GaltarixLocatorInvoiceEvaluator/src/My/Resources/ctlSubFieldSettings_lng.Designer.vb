Option Strict On
Option Explicit On

Imports System

Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Class ctlSubFieldSettings_lng
        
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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.Locator.InvoiceEvaluator.ctlSubFieldSettings_lng", GetType(ctlSubFieldSettings_lng).Assembly)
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
        
        Friend Shared ReadOnly Property MsgCannotDelete() As String
            Get
                Return ResourceManager.GetString("MsgCannotDelete", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MsgDelete() As String
            Get
                Return ResourceManager.GetString("MsgDelete", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property None() As String
            Get
                Return ResourceManager.GetString("None", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ToolTip_Delete() As String
            Get
                Return ResourceManager.GetString("ToolTip_Delete", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ToolTip_Down() As String
            Get
                Return ResourceManager.GetString("ToolTip_Down", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ToolTip_FormatterProperties() As String
            Get
                Return ResourceManager.GetString("ToolTip_FormatterProperties", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ToolTip_New() As String
            Get
                Return ResourceManager.GetString("ToolTip_New", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ToolTip_Up() As String
            Get
                Return ResourceManager.GetString("ToolTip_Up", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ToolTip_Use() As String
            Get
                Return ResourceManager.GetString("ToolTip_Use", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
