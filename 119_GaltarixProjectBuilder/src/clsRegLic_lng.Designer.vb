Option Strict On
Option Explicit On

Imports System


'''<summary>
'''  A strongly-typed resource class, for looking up localized strings, etc.
'''</summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"), _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
 Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
Friend Module clsRegLic_lng
    
    Private resourceMan As Global.System.Resources.ResourceManager
    
    Private resourceCulture As Global.System.Globalization.CultureInfo
    
    '''<summary>
    '''  Returns the cached ResourceManager instance used by this class.
    '''</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
        Get
            If Object.ReferenceEquals(resourceMan, Nothing) Then
                Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.ProjectBuilder.clsRegLic_lng", GetType(clsRegLic_lng).Assembly)
                resourceMan = temp
            End If
            Return resourceMan
        End Get
    End Property
    
    '''<summary>
    '''  Overrides the current thread's CurrentUICulture property for all
    '''  resource lookups using this strongly typed resource class.
    '''</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Friend Property Culture() As Global.System.Globalization.CultureInfo
        Get
            Return resourceCulture
        End Get
        Set
            resourceCulture = value
        End Set
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Could not decrypt DOI..
    '''</summary>
    Friend ReadOnly Property CouldNotDecryptDoi() As String
        Get
            Return ResourceManager.GetString("CouldNotDecryptDoi", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Could not open registry for reading..
    '''</summary>
    Friend ReadOnly Property CouldNotOpenRegistryForReading() As String
        Get
            Return ResourceManager.GetString("CouldNotOpenRegistryForReading", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Could not parse DOI..
    '''</summary>
    Friend ReadOnly Property CouldNotParseDoi() As String
        Get
            Return ResourceManager.GetString("CouldNotParseDoi", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Could not write to registry..
    '''</summary>
    Friend ReadOnly Property CouldNotWriteToRegistry() As String
        Get
            Return ResourceManager.GetString("CouldNotWriteToRegistry", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to DOI not found..
    '''</summary>
    Friend ReadOnly Property DoiNotFound() As String
        Get
            Return ResourceManager.GetString("DoiNotFound", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to DOI too long ago..
    '''</summary>
    Friend ReadOnly Property DoiTooLongAgo() As String
        Get
            Return ResourceManager.GetString("DoiTooLongAgo", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to License change failed..
    '''</summary>
    Friend ReadOnly Property LicChangeFailed() As String
        Get
            Return ResourceManager.GetString("LicChangeFailed", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to License change successful. Please restart the application to use the changed license..
    '''</summary>
    Friend ReadOnly Property LicChangeSuccessful() As String
        Get
            Return ResourceManager.GetString("LicChangeSuccessful", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to The license is expired or invalid..
    '''</summary>
    Friend ReadOnly Property LicExpiredOrInvalid() As String
        Get
            Return ResourceManager.GetString("LicExpiredOrInvalid", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to License not decrypted..
    '''</summary>
    Friend ReadOnly Property LicNotDecrypted() As String
        Get
            Return ResourceManager.GetString("LicNotDecrypted", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to License not parsed..
    '''</summary>
    Friend ReadOnly Property LicNotParsed() As String
        Get
            Return ResourceManager.GetString("LicNotParsed", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to You&apos;re trying to install an invalid license: You can get a valid license from the Mailroom sales division.
    '''</summary>
    Friend ReadOnly Property TryingToInstallInvalidLicense() As String
        Get
            Return ResourceManager.GetString("TryingToInstallInvalidLicense", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to You&apos;re using a demo license. Do you really want to change it?.
    '''</summary>
    Friend ReadOnly Property UsingDemoLicenseWantToChange() As String
        Get
            Return ResourceManager.GetString("UsingDemoLicenseWantToChange", resourceCulture)
        End Get
    End Property
End Module
