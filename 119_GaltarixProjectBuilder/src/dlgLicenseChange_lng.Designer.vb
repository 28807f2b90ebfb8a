Option Strict Off
Option Explicit On

''' <summary>
'''  Eine stark typisierte Ressourcenklasse zum Suchen von lokalisierten Zeichenfolgen usw.
''' </summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"), _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
 Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
Friend Module dlgLicenseChange_lng

    Private resourceMan As Global.System.Resources.ResourceManager

    Private resourceCulture As Global.System.Globalization.CultureInfo

    '''<summary>
    '''  Gibt die zwischengespeicherte ResourceManager-Instanz zurück, die von dieser Klasse verwendet wird.
    '''</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
        Get
            If Object.ReferenceEquals(resourceMan, Nothing) Then
                Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.ProjectBuilder.dlgLicenseChange_lng", GetType(dlgLicenseChange_lng).Assembly)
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
    Friend Property Culture() As Global.System.Globalization.CultureInfo
        Get
            Return resourceCulture
        End Get
        Set(ByVal value As Global.System.Globalization.CultureInfo)
            resourceCulture = value
        End Set
    End Property

    Friend ReadOnly Property CompanyNeeded() As String
        Get
            Return ResourceManager.GetString("CompanyNeeded", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property DemoLicense() As String
        Get
            Return ResourceManager.GetString("DemoLicense", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property EvaluationLicense() As String
        Get
            Return ResourceManager.GetString("EvaluationLicense", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property InvalidOrExpiredLicense() As String
        Get
            Return ResourceManager.GetString("InvalidOrExpiredLicense", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property NameEqualsCompany() As String
        Get
            Return ResourceManager.GetString("NameEqualsCompany", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property NameNeeded() As String
        Get
            Return ResourceManager.GetString("NameNeeded", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property NoDongleNumber() As String
        Get
            Return ResourceManager.GetString("NoDongleNumber", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property NoExpires() As String
        Get
            Return ResourceManager.GetString("NoExpires", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property NoLicense() As String
        Get
            Return ResourceManager.GetString("NoLicense", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property NoValidLicToActivate() As String
        Get
            Return ResourceManager.GetString("NoValidLicToActivate", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property PermanentLicense() As String
        Get
            Return ResourceManager.GetString("PermanentLicense", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property ValidLicense() As String
        Get
            Return ResourceManager.GetString("ValidLicense", resourceCulture)
        End Get
    End Property
End Module
