Namespace My.Resources
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Class ctlGeneral_lng
        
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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.Locator.AdvZone.ctlGeneral_lng", GetType(ctlGeneral_lng).Assembly)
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
        
        Friend Shared ReadOnly Property ColFilename() As String
            Get
                Return ResourceManager.GetString("ColFilename", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConfirmDeletion() As String
            Get
                Return ResourceManager.GetString("ConfirmDeletion", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CouldNotLoadPage() As String
            Get
                Return ResourceManager.GetString("CouldNotLoadPage", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property DocContainsNonBinaryImages() As String
            Get
                Return ResourceManager.GetString("DocContainsNonBinaryImages", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property DocHasLowResolution() As String
            Get
                Return ResourceManager.GetString("DocHasLowResolution", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property DocHasNoPages() As String
            Get
                Return ResourceManager.GetString("DocHasNoPages", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ErrorInGenerateFO() As String
            Get
                Return ResourceManager.GetString("ErrorInGenerateFO", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property FivePagesNeeded() As String
            Get
                Return ResourceManager.GetString("FivePagesNeeded", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property InfoAvailable() As String
            Get
                Return ResourceManager.GetString("InfoAvailable", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property InfoNotAvailable() As String
            Get
                Return ResourceManager.GetString("InfoNotAvailable", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property LargeDocument() As String
            Get
                Return ResourceManager.GetString("LargeDocument", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property OcrOnSample() As String
            Get
                Return ResourceManager.GetString("OcrOnSample", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property OnlyFiveSamplesNeeded() As String
            Get
                Return ResourceManager.GetString("OnlyFiveSamplesNeeded", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ProgressDialogStep() As String
            Get
                Return ResourceManager.GetString("ProgressDialogStep", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ProgressDialogTitle() As String
            Get
                Return ResourceManager.GetString("ProgressDialogTitle", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Reference() As String
            Get
                Return ResourceManager.GetString("Reference", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SegmentationOnLastPage() As String
            Get
                Return ResourceManager.GetString("SegmentationOnLastPage", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SegmentationOnPage() As String
            Get
                Return ResourceManager.GetString("SegmentationOnPage", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
