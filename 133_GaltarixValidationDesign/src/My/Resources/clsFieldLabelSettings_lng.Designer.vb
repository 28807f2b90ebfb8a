Option Strict On
Option Explicit On

Namespace My.Resources
    
    '<summary>
    '  A strongly-typed resource class, for looking up localized strings, etc.
    '</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Class clsFieldLabelSettings_lng
        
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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.Validation.Design.clsFieldLabelSettings_lng", GetType(clsFieldLabelSettings_lng).Assembly)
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
        
        Friend Shared ReadOnly Property FieldName() As String
            Get
                Return ResourceManager.GetString("FieldName", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property FieldNameDescription() As String
            Get
                Return ResourceManager.GetString("FieldNameDescription", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Font() As String
            Get
                Return ResourceManager.GetString("Font", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property FontDescription() As String
            Get
                Return ResourceManager.GetString("FontDescription", resourceCulture)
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
