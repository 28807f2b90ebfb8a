Namespace My.Resources
    
    '''<summary>
    '''  Eine stark typisierte Ressourcenklasse zum Suchen von lokalisierten Zeichenfolgen usw.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Class FieldChooser_lng
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        Friend Sub New()
            MyBase.New
        End Sub
        
        '''<summary>
        '''  Gibt die zwischengespeicherte ResourceManager-Instanz zurück, die von dieser Klasse verwendet wird.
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
        '''  Überschreibt die CurrentUICulture-Eigenschaft des aktuellen Threads für alle
        '''  Ressourcenzuordnungen, die diese stark typisierte Ressourcenklasse verwenden.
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
        
        Friend Shared ReadOnly Property AssignedClass() As String
            Get
                Return ResourceManager.GetString("AssignedClass", resourceCulture)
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
        
        Friend Shared ReadOnly Property FallbackEngineName() As String
            Get
                Return ResourceManager.GetString("FallbackEngineName", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property FallbackReason() As String
            Get
                Return ResourceManager.GetString("FallbackReason", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Filename() As String
            Get
                Return ResourceManager.GetString("Filename", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
