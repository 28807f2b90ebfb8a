Option Strict On
Option Explicit On


'''<summary>
'''   Eine stark typisierte Ressourcenklasse zum Suchen von lokalisierten Zeichenfolgen usw.
'''</summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"), _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
Friend Class frmChangeReadPW_lng

    Private Shared resourceMan As Global.System.Resources.ResourceManager

    Private Shared resourceCulture As Global.System.Globalization.CultureInfo

    Friend Sub New()
        MyBase.New()
    End Sub

    '''<summary>
    '''   Gibt die zwischengespeicherte ResourceManager-Instanz zurück, die von dieser Klasse verwendet wird.
    '''</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
        Get
            If Object.ReferenceEquals(resourceMan, Nothing) Then
                Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.ProjectExtension.frmChangeReadPW_lng", GetType(frmChangeReadPW_lng).Assembly)
                resourceMan = temp
            End If
            Return resourceMan
        End Get
    End Property

    '''<summary>
    '''   Überschreibt die CurrentUICulture-Eigenschaft des aktuellen Threads für alle
    '''   Ressourcenzuordnungen, die diese stark typisierte Ressourcenklasse verwenden.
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
    '''   Sucht eine lokalisierte Zeichenfolge, die Password not changed ähnelt.
    '''</summary>
    Friend Shared ReadOnly Property Password_not_changed() As String
        Get
            Return ResourceManager.GetString("Password not changed", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''   Sucht eine lokalisierte Zeichenfolge, die Passwords do not match! ähnelt.
    '''</summary>
    Friend Shared ReadOnly Property Passwords_do_not_match_() As String
        Get
            Return ResourceManager.GetString("Passwords do not match!", resourceCulture)
        End Get
    End Property
End Class
