Option Strict Off
Option Explicit On

Imports System.Resources

<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"),  _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
Friend Class ctlDictionaryOptions_lng
    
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
                Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.ProjectExtension.ctlDictionaryOptions_lng", GetType(ctlDictionaryOptions_lng).Assembly)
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
    
    Friend Shared ReadOnly Property blanks() As String
        Get
            Return ResourceManager.GetString("blanks", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property BrowseTooltipFilesystem() As String
        Get
            Return ResourceManager.GetString("BrowseTooltipFilesystem", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property BrowseTooltipWeb() As String
        Get
            Return ResourceManager.GetString("BrowseTooltipWeb", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property DefaultDictName() As String
        Get
            Return ResourceManager.GetString("DefaultDictName", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property DelDictionary() As String
        Get
            Return ResourceManager.GetString("DelDictionary", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property DelDictionaryTitle() As String
        Get
            Return ResourceManager.GetString("DelDictionaryTitle", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property DictExists() As String
        Get
            Return ResourceManager.GetString("DictExists", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property DictImport() As String
        Get
            Return ResourceManager.GetString("DictImport", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property DictImportTitle() As String
        Get
            Return ResourceManager.GetString("DictImportTitle", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Dictionary_Name() As String
        Get
            Return ResourceManager.GetString("Dictionary Name", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Enter_Dict_Name() As String
        Get
            Return ResourceManager.GetString("Enter Dict Name", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property ErrRenameDict() As String
        Get
            Return ResourceManager.GetString("ErrRenameDict", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Import_File() As String
        Get
            Return ResourceManager.GetString("Import File", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property ImportFileNotFound() As String
        Get
            Return ResourceManager.GetString("ImportFileNotFound", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property NetworkFilepath() As String
        Get
            Return ResourceManager.GetString("NetworkFilepath", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property The_name_is_invalid() As String
        Get
            Return ResourceManager.GetString("The name is invalid", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property This_is_not_a_valid_name() As String
        Get
            Return ResourceManager.GetString("This is not a valid name", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property WriteProtected() As String
        Get
            Return ResourceManager.GetString("WriteProtected", resourceCulture)
        End Get
    End Property
End Class
