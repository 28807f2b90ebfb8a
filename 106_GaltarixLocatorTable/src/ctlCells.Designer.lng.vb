
'''<summary>
'''  A strongly-typed resource class, for looking up localized strings, etc.
'''</summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"),  _
 System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
Friend Class ctlCells_lng
    
    ''' <summary>
    ''' Holds the single ResourceManager shared by every property of the class. It stays Nothing
    ''' until ResourceManager is first read and is reused after that.
    ''' </summary>
    Private Shared resourceMan As Global.System.Resources.ResourceManager
    
    ''' <summary>
    ''' The culture passed to every GetString call below. It is Nothing until Culture is set, and in
    ''' that case ResourceManager uses the calling thread's CurrentUICulture for each lookup.
    ''' </summary>
    Private Shared resourceCulture As Global.System.Globalization.CultureInfo
    
    ''' <summary>
    ''' Every member is Shared, so callers read strings straight from the class and never need an
    ''' instance.
    ''' </summary>
    <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
    Friend Sub New()
        MyBase.New
    End Sub
    
    '''<summary>
    '''  Returns the cached ResourceManager instance used by this class.
    '''</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
        Get
            ' The manager is built only on the first read. Later reads skip this block and return
            ' the cached instance, so the resource lookup cost is paid once.
            If Object.ReferenceEquals(resourceMan, Nothing) Then
                ' The base name must match the name of the embedded resources in this assembly. If
                ' the two differ, GetString throws MissingManifestResourceException on every
                ' property.
                Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.Locator.Table.ctlCells_lng", GetType(ctlCells_lng).Assembly)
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
            ' The field is Shared, so a new value changes the culture for all later lookups
            ' through this class on every thread. Setting Nothing returns to following each
            ' thread's CurrentUICulture.
            resourceCulture = value
        End Set
    End Property
    
    Friend Shared ReadOnly Property Already_mapped() As String
        Get
            ' The key contains a space, which is why the property name uses an underscore instead.
            ' GetString falls back through parent cultures to the neutral resources and returns
            ' Nothing if no level has the key.
            Return ResourceManager.GetString("Already mapped", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Anchor() As String
        Get
            Return ResourceManager.GetString("Anchor", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Cell() As String
        Get
            Return ResourceManager.GetString("Cell", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Cellsettings() As String
        Get
            ' Each property asks for its key on every read, so a changed Culture takes effect on
            ' the next access without caching a stale string.
            Return ResourceManager.GetString("Cellsettings", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property CellsettingsAnchor() As String
        Get
            Return ResourceManager.GetString("CellsettingsAnchor", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property CellText() As String
        Get
            Return ResourceManager.GetString("CellText", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Column() As String
        Get
            Return ResourceManager.GetString("Column", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Delete_old_mapping_() As String
        Get
            ' The key ends in a question mark, which the property name shows as a trailing
            ' underscore. Renaming the key in the resource file without changing this literal
            ' makes the property return Nothing.
            Return ResourceManager.GetString("Delete old mapping?", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Not_available() As String
        Get
            Return ResourceManager.GetString("Not available", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Not_relevant() As String
        Get
            Return ResourceManager.GetString("Not relevant", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property NoWords() As String
        Get
            Return ResourceManager.GetString("NoWords", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Numbers_Only() As String
        Get
            ' For example, if Culture is set to German and that resource set has no "Numbers
            ' Only", the lookup returns the neutral-resource value instead.
            Return ResourceManager.GetString("Numbers Only", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text_and_Numbers() As String
        Get
            Return ResourceManager.GetString("Text and Numbers", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text_Only() As String
        Get
            Return ResourceManager.GetString("Text Only", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Unknown() As String
        Get
            Return ResourceManager.GetString("Unknown", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Warning() As String
        Get
            ' Like the other text properties, this returns a fresh lookup rather than a stored
            ' value.
            Return ResourceManager.GetString("Warning", resourceCulture)
        End Get
    End Property
End Class
