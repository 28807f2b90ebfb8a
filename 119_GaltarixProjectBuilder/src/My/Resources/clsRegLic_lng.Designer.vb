Namespace My.Resources
    
    '''<summary>
    '''  Eine stark typisierte Ressourcenklasse zum Suchen von lokalisierten Zeichenfolgen usw.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Class clsRegLic_lng
        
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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.ProjectBuilder.clsRegLic_lng", GetType(clsRegLic_lng).Assembly)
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
        
        Friend Shared ReadOnly Property CouldNotDecryptDoi() As String
            Get
                Return ResourceManager.GetString("CouldNotDecryptDoi", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CouldNotOpenRegistryForReading() As String
            Get
                Return ResourceManager.GetString("CouldNotOpenRegistryForReading", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CouldNotParseDoi() As String
            Get
                Return ResourceManager.GetString("CouldNotParseDoi", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CouldNotWriteToRegistry() As String
            Get
                Return ResourceManager.GetString("CouldNotWriteToRegistry", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property DoiNotFound() As String
            Get
                Return ResourceManager.GetString("DoiNotFound", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property DoiTooLongAgo() As String
            Get
                Return ResourceManager.GetString("DoiTooLongAgo", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property LicChangeFailed() As String
            Get
                Return ResourceManager.GetString("LicChangeFailed", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property LicChangeSuccessful() As String
            Get
                Return ResourceManager.GetString("LicChangeSuccessful", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property LicExpiredOrInvalid() As String
            Get
                Return ResourceManager.GetString("LicExpiredOrInvalid", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property LicNotDecrypted() As String
            Get
                Return ResourceManager.GetString("LicNotDecrypted", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property LicNotParsed() As String
            Get
                Return ResourceManager.GetString("LicNotParsed", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TryingToInstallInvalidLicense() As String
            Get
                Return ResourceManager.GetString("TryingToInstallInvalidLicense", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property UsingDemoLicenseWantToChange() As String
            Get
                Return ResourceManager.GetString("UsingDemoLicenseWantToChange", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
