Option Strict On
Option Explicit On

Imports System


'''<summary>
'''  Eine stark typisierte Ressourcenklasse zum Suchen von lokalisierten Zeichenfolgen usw.
'''</summary>
Namespace My.Resources

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"),  _
 System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
Friend Module Resources
    
    Private resourceMan As Global.System.Resources.ResourceManager
    
    Private resourceCulture As Global.System.Globalization.CultureInfo
    
    '''<summary>
    '''  Gibt die zwischengespeicherte ResourceManager-Instanz zurück, die von dieser Klasse verwendet wird.
    '''</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
        Get
            If Object.ReferenceEquals(resourceMan, Nothing) Then
                Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.ProjectExtension.Resources", GetType(Resources).Assembly)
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
    Friend Property Culture() As Global.System.Globalization.CultureInfo
        Get
            Return resourceCulture
        End Get
        Set
            resourceCulture = value
        End Set
    End Property
    
    '''<summary>
    '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property AddonImport() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("AddonImport", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property DetailsOff() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("DetailsOff", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property DetailsOn() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("DetailsOn", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property DictionaryImport() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("DictionaryImport", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property Down_16_256() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("Down_16_256", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property FieldDef_Table_16_256() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("FieldDef_Table_16_256", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property FieldDef16_256() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("FieldDef16_256", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property FolderDirectoryOpen_256_16() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("FolderDirectoryOpen_256_16", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property Globe16() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("Globe16", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property Help_16_256() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("Help_16_256", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Icon, ähnelt (Symbol).
    '''</summary>
    Friend ReadOnly Property LightBulb_16_256() As System.Drawing.Icon
        Get
            Dim obj As Object = ResourceManager.GetObject("LightBulb_16_256", resourceCulture)
            Return CType(obj,System.Drawing.Icon)
        End Get
    End Property
    
    '''<summary>
    '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property Localization() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("Localization", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property Properties_16_256() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("Properties_16_256", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property Refresh() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("Refresh", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property SearchDatabase_16_256() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("SearchDatabase_16_256", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property ShowKeyWords() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("ShowKeyWords", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Icon, ähnelt (Symbol).
    '''</summary>
    Friend ReadOnly Property Tax1() As System.Drawing.Icon
        Get
            Dim obj As Object = ResourceManager.GetObject("Tax1", resourceCulture)
            Return CType(obj,System.Drawing.Icon)
        End Get
    End Property
    
    '''<summary>
    '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Icon, ähnelt (Symbol).
    '''</summary>
    Friend ReadOnly Property Tax2ico() As System.Drawing.Icon
        Get
            Dim obj As Object = ResourceManager.GetObject("Tax2ico", resourceCulture)
            Return CType(obj,System.Drawing.Icon)
        End Get
    End Property
    
    '''<summary>
    '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property Test() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("Test", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property TestSucceeded() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("TestSucceeded", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property Unknown() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("Unknown", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property Up_16_256() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("Up_16_256", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property Wiz() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("Wiz", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
End Module

End Namespace
