<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"),  _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
Friend Class clsBenchmarkSeparation_lng
    
    Private Shared resourceMan As Global.System.Resources.ResourceManager
    
    Private Shared resourceCulture As Global.System.Globalization.CultureInfo
    
    Friend Sub New()
        MyBase.New
    End Sub
    
    '<summary>
    '  Returns the cached ResourceManager instance used by this class.
    '</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
        Get
            If Object.ReferenceEquals(resourceMan, Nothing) Then
                Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.ProjectBuilder.clsBenchmarkSeparation_lng", GetType(clsBenchmarkSeparation_lng).Assembly)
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
    
    Friend Shared ReadOnly Property CLASS_unclassified() As String
        Get
            Return ResourceManager.GetString("CLASS_unclassified", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property ClassErrorIncorrect() As String
        Get
            Return ResourceManager.GetString("ClassErrorIncorrect", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property ClassErrorRejected() As String
        Get
            Return ResourceManager.GetString("ClassErrorRejected", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property DocSepErrorAdditionalSplit() As String
        Get
            Return ResourceManager.GetString("DocSepErrorAdditionalSplit", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property DocSepErrorMissedSplit() As String
        Get
            Return ResourceManager.GetString("DocSepErrorMissedSplit", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property EXCEPTION_Folders() As String
        Get
            Return ResourceManager.GetString("EXCEPTION_Folders", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property EXCEPTION_SameCount() As String
        Get
            Return ResourceManager.GetString("EXCEPTION_SameCount", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property PageSepErrorAdditionalSplit() As String
        Get
            Return ResourceManager.GetString("PageSepErrorAdditionalSplit", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property PageSepErrorMissedSplit() As String
        Get
            Return ResourceManager.GetString("PageSepErrorMissedSplit", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property PageSepErrorPartOfIncorrectDoc() As String
        Get
            Return ResourceManager.GetString("PageSepErrorPartOfIncorrectDoc", resourceCulture)
        End Get
    End Property
End Class
