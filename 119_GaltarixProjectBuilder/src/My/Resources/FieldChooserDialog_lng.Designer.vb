Option Strict Off
Option Explicit On

Namespace My.Resources
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Class FieldChooserDialog_lng
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        Friend Sub New()
            MyBase.New
        End Sub
        
        '  Returns the cached ResourceManager instance used by this class.
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.ProjectBuilder.FieldChooserDialog_lng", GetType(FieldChooserDialog_lng).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '  Overrides the current thread's CurrentUICulture property for all
        '  resource lookups using this strongly typed resource class.
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        Friend Shared ReadOnly Property SortTypeDate() As String
            Get
                Return ResourceManager.GetString("SortTypeDate", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SortTypeNumber() As String
            Get
                Return ResourceManager.GetString("SortTypeNumber", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SortTypePercent() As String
            Get
                Return ResourceManager.GetString("SortTypePercent", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SortTypeText() As String
            Get
                Return ResourceManager.GetString("SortTypeText", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
