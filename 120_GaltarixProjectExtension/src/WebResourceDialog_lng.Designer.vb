
'''<summary>
'''  Eine stark typisierte Ressourcenklasse zum Suchen von lokalisierten Zeichenfolgen usw.
'''</summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"),  _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
 Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
Friend Class WebResourceDialog_lng
    
    Private Shared resourceMan As Global.System.Resources.ResourceManager
    
    Private Shared resourceCulture As Global.System.Globalization.CultureInfo
    
    <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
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
                Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.ProjectExtension.WebResourceDialog_lng", GetType(WebResourceDialog_lng).Assembly)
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
    
    '''<summary>
    '''  Sucht eine lokalisierte Zeichenfolge, die Please add your credentials... ähnelt.
    '''</summary>
    Friend Shared ReadOnly Property CredentialsNeedUsername() As String
        Get
            Return ResourceManager.GetString("CredentialsNeedUsername", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Sucht eine lokalisierte Zeichenfolge, die Credentials needs a username ähnelt.
    '''</summary>
    Friend Shared ReadOnly Property CredentialsNeedUsernameTitle() As String
        Get
            Return ResourceManager.GetString("CredentialsNeedUsernameTitle", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Sucht eine lokalisierte Zeichenfolge, die Die eingegebene URL ist ungültig. ähnelt.
    '''</summary>
    Friend Shared ReadOnly Property ErrorInvalidUrl() As String
        Get
            Return ResourceManager.GetString("ErrorInvalidUrl", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Sucht eine lokalisierte Zeichenfolge, die Die eingegebene ähnelt.
    '''</summary>
    Friend Shared ReadOnly Property InvalidUrlTitle() As String
        Get
            Return ResourceManager.GetString("InvalidUrlTitle", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Sucht eine lokalisierte Zeichenfolge, die Enter your credentials ähnelt.
    '''</summary>
    Friend Shared ReadOnly Property QuestionNoUserSet() As String
        Get
            Return ResourceManager.GetString("QuestionNoUserSet", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Sucht eine lokalisierte Zeichenfolge, die Test Resource ähnelt.
    '''</summary>
    Friend Shared ReadOnly Property TitleNoUserSet() As String
        Get
            Return ResourceManager.GetString("TitleNoUserSet", resourceCulture)
        End Get
    End Property
End Class
