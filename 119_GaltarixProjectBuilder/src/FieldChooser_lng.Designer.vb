Option Strict Off
Option Explicit On

Imports System


'''<summary>
'''  A strongly-typed resource class, for looking up localized strings, etc.
'''</summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "17.0.0.0"),  _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
 Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
Friend Class FieldChooser_lng
    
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
                Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.ProjectBuilder.FieldChooser_lng", GetType(FieldChooser_lng).Assembly)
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
    
    '''<summary>
    '''  Looks up a localized string similar to Assigned Class.
    '''</summary>
    Friend Shared ReadOnly Property AssignedClass() As String
        Get
            Return ResourceManager.GetString("AssignedClass", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Bits Per Pixel.
    '''</summary>
    Friend Shared ReadOnly Property Bitonalize_BitsPerPixel() As String
        Get
            Return ResourceManager.GetString("Bitonalize_BitsPerPixel", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Classname.
    '''</summary>
    Friend Shared ReadOnly Property Classname() As String
        Get
            Return ResourceManager.GetString("Classname", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Confidence.
    '''</summary>
    Friend Shared ReadOnly Property Confidence() As String
        Get
            Return ResourceManager.GetString("Confidence", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to DPI Resolution.
    '''</summary>
    Friend Shared ReadOnly Property DpiResolution() As String
        Get
            Return ResourceManager.GetString("DpiResolution", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Fallback Engine Name.
    '''</summary>
    Friend Shared ReadOnly Property FallbackEngineName() As String
        Get
            Return ResourceManager.GetString("FallbackEngineName", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Fallback Reason.
    '''</summary>
    Friend Shared ReadOnly Property FallbackReason() As String
        Get
            Return ResourceManager.GetString("FallbackReason", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Filename.
    '''</summary>
    Friend Shared ReadOnly Property Filename() As String
        Get
            Return ResourceManager.GetString("Filename", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Pixel Resolution.
    '''</summary>
    Friend Shared ReadOnly Property PixelResolution() As String
        Get
            Return ResourceManager.GetString("PixelResolution", resourceCulture)
        End Get
    End Property
End Class
