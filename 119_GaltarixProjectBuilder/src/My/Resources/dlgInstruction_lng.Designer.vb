Namespace My.Resources
    
    '''<summary>
    '''  Eine stark typisierte Ressourcenklasse zum Suchen von lokalisierten Zeichenfolgen usw.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Class dlgInstruction_lng
        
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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.ProjectBuilder.dlgInstruction_lng", GetType(dlgInstruction_lng).Assembly)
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
        
        Friend Shared ReadOnly Property Any_distance() As String
            Get
                Return ResourceManager.GetString("Any distance", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Any_location() As String
            Get
                Return ResourceManager.GetString("Any location", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EmptyInstruction() As String
            Get
                Return ResourceManager.GetString("EmptyInstruction", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property First_page() As String
            Get
                Return ResourceManager.GetString("First page", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Inside_title_or_subject() As String
            Get
                Return ResourceManager.GetString("Inside title or subject", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MaxPhrases() As String
            Get
                Return ResourceManager.GetString("MaxPhrases", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ModifyPhrase() As String
            Get
                Return ResourceManager.GetString("ModifyPhrase", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ModifyPhraseTitle() As String
            Get
                Return ResourceManager.GetString("ModifyPhraseTitle", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Same_page() As String
            Get
                Return ResourceManager.GetString("Same page", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Same_paragraph() As String
            Get
                Return ResourceManager.GetString("Same paragraph", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Same_sentence() As String
            Get
                Return ResourceManager.GetString("Same sentence", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SaveChanges() As String
            Get
                Return ResourceManager.GetString("SaveChanges", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Selected_page_s_() As String
            Get
                Return ResourceManager.GetString("Selected page(s)", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
