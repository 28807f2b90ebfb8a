Namespace My.Resources
    
    '''<summary>
    '''  Represents a strongly typed resource class for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Class dlgMain_lng
        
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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.Locator.UnstructuredExtraction.dlgMain_lng", GetType(dlgMain_lng).Assembly)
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
        '''  Looks up a localized string.
        '''</summary>
        Friend Shared ReadOnly Property _none_() As String
            Get
                Return ResourceManager.GetString("<none>", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend Shared ReadOnly Property CannotDeleteAllRows() As String
            Get
                Return ResourceManager.GetString("CannotDeleteAllRows", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend Shared ReadOnly Property Formatter() As String
            Get
                Return ResourceManager.GetString("Formatter", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend Shared ReadOnly Property InvalidConfidence() As String
            Get
                Return ResourceManager.GetString("InvalidConfidence", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend Shared ReadOnly Property LocatorTypeConflict() As String
            Get
                Return ResourceManager.GetString("LocatorTypeConflict", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend Shared ReadOnly Property MustTrain() As String
            Get
                Return ResourceManager.GetString("MustTrain", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend Shared ReadOnly Property NewField() As String
            Get
                Return ResourceManager.GetString("NewField", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend Shared ReadOnly Property Subfield() As String
            Get
                Return ResourceManager.GetString("Subfield", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend Shared ReadOnly Property SubfieldSignatureChange() As String
            Get
                Return ResourceManager.GetString("SubfieldSignatureChange", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend Shared ReadOnly Property TabAdvanced() As String
            Get
                Return ResourceManager.GetString("TabAdvanced", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend Shared ReadOnly Property TabGeneral() As String
            Get
                Return ResourceManager.GetString("TabGeneral", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend Shared ReadOnly Property TabKnowledgeBase() As String
            Get
                Return ResourceManager.GetString("TabKnowledgeBase", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend Shared ReadOnly Property TabOptions() As String
            Get
                Return ResourceManager.GetString("TabOptions", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend Shared ReadOnly Property TabRegions() As String
            Get
                Return ResourceManager.GetString("TabRegions", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend Shared ReadOnly Property TabTestResults() As String
            Get
                Return ResourceManager.GetString("TabTestResults", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend Shared ReadOnly Property TabValidation() As String
            Get
                Return ResourceManager.GetString("TabValidation", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend Shared ReadOnly Property ValidationMethod() As String
            Get
                Return ResourceManager.GetString("ValidationMethod", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
