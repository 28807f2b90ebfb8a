Option Strict On
Option Explicit On

Namespace My.Resources
    
    '<summary>
    '  A strongly-typed resource class, for looking up localized strings, etc.
    '</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Class clsGroupBehaviour_lng
        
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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.Validation.Design.clsGroupBehaviour_lng", GetType(clsGroupBehaviour_lng).Assembly)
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
        
        Friend Shared ReadOnly Property AllowCollapse() As String
            Get
                Return ResourceManager.GetString("AllowCollapse", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AllowCollapseDesciption() As String
            Get
                Return ResourceManager.GetString("AllowCollapseDesciption", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AlwaysClosed() As String
            Get
                Return ResourceManager.GetString("AlwaysClosed", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AlwaysOpen() As String
            Get
                Return ResourceManager.GetString("AlwaysOpen", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Anchoring() As String
            Get
                Return ResourceManager.GetString("Anchoring", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AnchoringDescription() As String
            Get
                Return ResourceManager.GetString("AnchoringDescription", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Behaviour() As String
            Get
                Return ResourceManager.GetString("Behaviour", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property BehaviourDescription() As String
            Get
                Return ResourceManager.GetString("BehaviourDescription", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Invalid_name() As String
            Get
                Return ResourceManager.GetString("Invalid name", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Invalid_text() As String
            Get
                Return ResourceManager.GetString("Invalid text", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property KatMisc() As String
            Get
                Return ResourceManager.GetString("KatMisc", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Location() As String
            Get
                Return ResourceManager.GetString("Location", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property LocationDescription() As String
            Get
                Return ResourceManager.GetString("LocationDescription", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Name() As String
            Get
                Return ResourceManager.GetString("Name", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Name_exists() As String
            Get
                Return ResourceManager.GetString("Name exists", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property NameDescription() As String
            Get
                Return ResourceManager.GetString("NameDescription", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property OpenWhenFilled() As String
            Get
                Return ResourceManager.GetString("OpenWhenFilled", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property OpenWhenInvalid() As String
            Get
                Return ResourceManager.GetString("OpenWhenInvalid", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RTL() As String
            Get
                Return ResourceManager.GetString("RTL", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RTLDescription() As String
            Get
                Return ResourceManager.GetString("RTLDescription", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Size() As String
            Get
                Return ResourceManager.GetString("Size", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SizeDescription() As String
            Get
                Return ResourceManager.GetString("SizeDescription", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Text() As String
            Get
                Return ResourceManager.GetString("Text", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TextDescription() As String
            Get
                Return ResourceManager.GetString("TextDescription", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
