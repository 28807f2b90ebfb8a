<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"),  _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
 Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
Friend Class frmPrecisionRecall_lng
    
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
                Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.ProjectBuilder.frmPrecisionRecall_lng", GetType(frmPrecisionRecall_lng).Assembly)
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
    
    Friend Shared ReadOnly Property _Class() As String
        Get
            Return ResourceManager.GetString("Class", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property All_docs() As String
        Get
            Return ResourceManager.GetString("All docs", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Class_name() As String
        Get
            Return ResourceManager.GetString("Class name", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Classname() As String
        Get
            Return ResourceManager.GetString("Classname", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Confidence() As String
        Get
            Return ResourceManager.GetString("Confidence", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Correct() As String
        Get
            Return ResourceManager.GetString("Correct", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Exported() As String
        Get
            Return ResourceManager.GetString("Exported", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property FileFilter() As String
        Get
            Return ResourceManager.GetString("FileFilter", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Filename() As String
        Get
            Return ResourceManager.GetString("Filename", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Imported() As String
        Get
            Return ResourceManager.GetString("Imported", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Precision() As String
        Get
            Return ResourceManager.GetString("Precision", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Project() As String
        Get
            Return ResourceManager.GetString("Project", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Recall() As String
        Get
            Return ResourceManager.GetString("Recall", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Rejected() As String
        Get
            Return ResourceManager.GetString("Rejected", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Save_classification_details() As String
        Get
            Return ResourceManager.GetString("Save classification details", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Save_Precision_Recall_Statistic() As String
        Get
            Return ResourceManager.GetString("Save Precision/Recall Statistic", resourceCulture)
        End Get
    End Property
End Class
