<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"),  _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
 Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
Friend Class frmResult_lng
    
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
                Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.ProjectBuilder.frmResult_lng", GetType(frmResult_lng).Assembly)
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
    
    Friend Shared ReadOnly Property Class_Name() As String
        Get
            Return ResourceManager.GetString("Class Name", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property ClassId() As String
        Get
            Return ResourceManager.GetString("ClassId", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Confidence() As String
        Get
            Return ResourceManager.GetString("Confidence", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Image() As String
        Get
            Return ResourceManager.GetString("Image", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Page() As String
        Get
            Return ResourceManager.GetString("Page", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text() As String
        Get
            Return ResourceManager.GetString("Text", resourceCulture)
        End Get
    End Property
End Class
