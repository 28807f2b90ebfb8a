Option Strict On
Option Explicit On

'''<summary>
'''  Eine stark typisierte Ressourcenklasse zum Suchen von lokalisierten Zeichenfolgen usw.
'''</summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"), _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
 Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()> _
Friend Class ctlValidationMethods_lng

    Private Shared resourceMan As Global.System.Resources.ResourceManager

    Private Shared resourceCulture As Global.System.Globalization.CultureInfo

    <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> _
    Friend Sub New()
        MyBase.New()
    End Sub

    '''<summary>
    '''  Gibt die zwischengespeicherte ResourceManager-Instanz zurück, die von dieser Klasse verwendet wird.
    '''</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
        Get
            If Object.ReferenceEquals(resourceMan, Nothing) Then
                Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.ProjectExtension.ctlValidationMethods_lng", GetType(ctlValidationMethods_lng).Assembly)
                resourceMan = temp
            End If
            Return resourceMan
        End Get
    End Property

    '''<summary>
    '''  Überschreibt die CurrentUICulture-Eigenschaft des aktuellen Threads für alle
    '''  Ressourcenzuordnungen, die diese stark typisierte Ressourcenklasse verwenden.
    '''</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
        Get
            Return resourceCulture
        End Get
        Set(ByVal value As Global.System.Globalization.CultureInfo)
            resourceCulture = value
        End Set
    End Property

    '''<summary>
    '''  Sucht eine lokalisierte Zeichenfolge, die Default validation name ähnelt.
    '''</summary>
    Friend Shared ReadOnly Property DefaultValidationName() As String
        Get
            Return ResourceManager.GetString("DefaultValidationName", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Sucht eine lokalisierte Zeichenfolge, die Vorhandene Validierung löschen?\nIhre Änderungen werden sonst verworfen. ähnelt.
    '''</summary>
    Friend Shared ReadOnly Property DelValidation() As String
        Get
            Return ResourceManager.GetString("DelValidation", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Sucht eine lokalisierte Zeichenfolge, die Validation name cannot be empty ähnelt.
    '''</summary>
    Friend Shared ReadOnly Property EmptyValidationName() As String
        Get
            Return ResourceManager.GetString("EmptyValidationName", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Sucht eine lokalisierte Zeichenfolge, die Name darf keine der folgenden, ungültigen Zeichen enthalten\n\no( ) = + / * - ähnelt.
    '''</summary>
    Friend Shared ReadOnly Property InvalidChars() As String
        Get
            Return ResourceManager.GetString("InvalidChars", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Sucht eine lokalisierte Zeichenfolge, die Script-Validierung geändert. Speichern? ähnelt.
    '''</summary>
    Friend Shared ReadOnly Property ScriptValidationChanged() As String
        Get
            Return ResourceManager.GetString("ScriptValidationChanged", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Sucht eine lokalisierte Zeichenfolge, die Typ ähnelt.
    '''</summary>
    Friend Shared ReadOnly Property Type() As String
        Get
            Return ResourceManager.GetString("Type", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Sucht eine lokalisierte Zeichenfolge, die Validation Name ähnelt.
    '''</summary>
    Friend Shared ReadOnly Property Validation_Name() As String
        Get
            Return ResourceManager.GetString("Validation Name", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Sucht eine lokalisierte Zeichenfolge, die Validation does already exist ähnelt.
    '''</summary>
    Friend Shared ReadOnly Property ValidationExists() As String
        Get
            Return ResourceManager.GetString("ValidationExists", resourceCulture)
        End Get
    End Property
End Class
