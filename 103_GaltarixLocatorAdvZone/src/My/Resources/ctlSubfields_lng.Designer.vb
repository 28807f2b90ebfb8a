Namespace My.Resources
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Class ctlSubfields_lng
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
        Friend Sub New()
            MyBase.New
        End Sub
        
        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.Locator.AdvZone.ctlSubfields_lng", GetType(ctlSubfields_lng).Assembly)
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
        
        Friend Shared ReadOnly Property All() As String
            Get
                Return ResourceManager.GetString("All", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Best() As String
            Get
                Return ResourceManager.GetString("Best", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CheckMappings() As String
            Get
                Return ResourceManager.GetString("CheckMappings", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Delimiter() As String
            Get
                Return ResourceManager.GetString("Delimiter", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Name() As String
            Get
                Return ResourceManager.GetString("Name", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property NameExists() As String
            Get
                Return ResourceManager.GetString("NameExists", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property None() As String
            Get
                Return ResourceManager.GetString("None", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Result() As String
            Get
                Return ResourceManager.GetString("Result", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Subfield() As String
            Get
                Return ResourceManager.GetString("Subfield", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SubfieldDefinition() As String
            Get
                Return ResourceManager.GetString("SubfieldDefinition", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SubFieldName() As String
            Get
                Return ResourceManager.GetString("SubFieldName", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SubfieldNameEmpty() As String
            Get
                Return ResourceManager.GetString("SubfieldNameEmpty", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SubfieldNameNoDotAllowed() As String
            Get
                Return ResourceManager.GetString("SubfieldNameNoDotAllowed", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Zone() As String
            Get
                Return ResourceManager.GetString("Zone", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ZoneFieldMapping() As String
            Get
                Return ResourceManager.GetString("ZoneFieldMapping", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
