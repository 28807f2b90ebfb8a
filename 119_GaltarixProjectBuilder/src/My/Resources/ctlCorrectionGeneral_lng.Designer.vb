Namespace My.Resources
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Class ctlCorrectionGeneral_lng
        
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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.ProjectBuilder.ctlCorrectionGeneral_lng", GetType(ctlCorrectionGeneral_lng).Assembly)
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
        
        Friend Shared ReadOnly Property Features_AutoDupe() As String
            Get
                Return ResourceManager.GetString("Features_AutoDupe", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Features_FullImagePreview() As String
            Get
                Return ResourceManager.GetString("Features_FullImagePreview", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Features_Label() As String
            Get
                Return ResourceManager.GetString("Features_Label", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Features_OCRDate() As String
            Get
                Return ResourceManager.GetString("Features_OCRDate", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Features_Title() As String
            Get
                Return ResourceManager.GetString("Features_Title", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Layout_Label() As String
            Get
                Return ResourceManager.GetString("Layout_Label", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Layout_Label2() As String
            Get
                Return ResourceManager.GetString("Layout_Label2", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Layout_Next() As String
            Get
                Return ResourceManager.GetString("Layout_Next", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Layout_Previews() As String
            Get
                Return ResourceManager.GetString("Layout_Previews", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Layout_SortedByD() As String
            Get
                Return ResourceManager.GetString("Layout_SortedByD", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Layout_SortedByF() As String
            Get
                Return ResourceManager.GetString("Layout_SortedByF", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Layout_Title() As String
            Get
                Return ResourceManager.GetString("Layout_Title", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Save_FastSave() As String
            Get
                Return ResourceManager.GetString("Save_FastSave", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Save_NOTE() As String
            Get
                Return ResourceManager.GetString("Save_NOTE", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Save_Title() As String
            Get
                Return ResourceManager.GetString("Save_Title", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
