Option Strict On
Option Explicit On

Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Class dlgClassLevelThresholds_lng
        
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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.ProjectBuilder.dlgClassLevelThresholds_lng", GetType(dlgClassLevelThresholds_lng).Assembly)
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
        '''  Looks up a localized string similar to Class.
        '''</summary>
        Friend Shared ReadOnly Property ColumnClassHeader() As String
            Get
                Return ResourceManager.GetString("ColumnClassHeader", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Class..
        '''</summary>
        Friend Shared ReadOnly Property ColumnClassTooltip() As String
            Get
                Return ResourceManager.GetString("ColumnClassTooltip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Content Threshold.
        '''</summary>
        Friend Shared ReadOnly Property ColumnContentThresholdHeader() As String
            Get
                Return ResourceManager.GetString("ColumnContentThresholdHeader", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Content Threshold.
        '''</summary>
        Friend Shared ReadOnly Property ColumnContentThresholdTooltip() As String
            Get
                Return ResourceManager.GetString("ColumnContentThresholdTooltip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Layout Threshold.
        '''</summary>
        Friend Shared ReadOnly Property ColumnLayoutThresholdHeader() As String
            Get
                Return ResourceManager.GetString("ColumnLayoutThresholdHeader", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Layout Threshold.
        '''</summary>
        Friend Shared ReadOnly Property ColumnLayoutThresholdTooltip() As String
            Get
                Return ResourceManager.GetString("ColumnLayoutThresholdTooltip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to TDS Threshold.
        '''</summary>
        Friend Shared ReadOnly Property ColumnTDSThresholdHeader() As String
            Get
                Return ResourceManager.GetString("ColumnTDSThresholdHeader", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to TDS Threshold.
        '''</summary>
        Friend Shared ReadOnly Property ColumnTDSThresholdTooltip() As String
            Get
                Return ResourceManager.GetString("ColumnTDSThresholdTooltip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Use Project-level Threshold Only.
        '''</summary>
        Friend Shared ReadOnly Property ColumnUseProjectThresholdOnlyHeader() As String
            Get
                Return ResourceManager.GetString("ColumnUseProjectThresholdOnlyHeader", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Use Project-level Threshold Only.
        '''</summary>
        Friend Shared ReadOnly Property ColumnUseProjectThresholdOnlyTooltip() As String
            Get
                Return ResourceManager.GetString("ColumnUseProjectThresholdOnlyTooltip", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
