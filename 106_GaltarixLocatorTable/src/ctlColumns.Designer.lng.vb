
'''<summary>
'''  A strongly-typed resource class, for looking up localized strings, etc.
'''</summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"),  _
 System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
Friend Class ctlColumns_lng
    
    ''' <summary>
    ''' The ResourceManager shared by all the string properties of this class. It is created lazily
    ''' and kept for the lifetime of the application domain.
    ''' </summary>
    Private Shared resourceMan As Global.System.Resources.ResourceManager
    
    ''' <summary>
    ''' The optional culture override for every lookup here. Nothing, the default, makes
    ''' ResourceManager resolve strings against the current thread's CurrentUICulture.
    ''' </summary>
    Private Shared resourceCulture As Global.System.Globalization.CultureInfo
    
    ''' <summary>
    ''' The members are all Shared, so the constructor is never needed to reach the strings.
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
            ' The check creates the manager only once. Every following read returns the same
            ' instance.
            If Object.ReferenceEquals(resourceMan, Nothing) Then
                ' The base name ties this class to its own resource set, kept separate from the
                ' one used by the cell control. The name has to match the embedded resource name,
                ' or every lookup throws MissingManifestResourceException.
                Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.Locator.Table.ctlColumns_lng", GetType(ctlColumns_lng).Assembly)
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
            ' The field is shared, so assigning it switches the language of every string read
            ' through this class afterwards, not only for the caller.
            resourceCulture = value
        End Set
    End Property
    
    Friend Shared ReadOnly Property Acolumnwiththisnamealreadyexists() As String
        Get
            ' When no resource set in the fallback chain contains the requested key, GetString
            ' returns Nothing, so callers that concatenate or display this value receive Nothing.
            Return ResourceManager.GetString("Acolumnwiththisnamealreadyexists", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property AutoMap() As String
        Get
            Return ResourceManager.GetString("AutoMap", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Column() As String
        Get
            Return ResourceManager.GetString("Column", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property ColumnSettingsOf() As String
        Get
            Return ResourceManager.GetString("ColumnSettingsOf", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Description() As String
        Get
            Return ResourceManager.GetString("Description", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Discount() As String
        Get
            Return ResourceManager.GetString("Discount", resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' The key is used exactly as written, in the same form as a control name, so the resource file
    ''' must use that same key spelling.
    ''' </summary>
    Friend Shared ReadOnly Property grpIdentMode() As String
        Get
            Return ResourceManager.GetString("grpIdentMode", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Manual() As String
        Get
            Return ResourceManager.GetString("Manual", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property NewCol() As String
        Get
            Return ResourceManager.GetString("NewCol", resourceCulture)
        End Get
    End Property
    
    ''' <summary>
    ''' This key and optMode1 differ only in their final digit. Swapping the literals would silently
    ''' exchange the two captions.
    ''' </summary>
    Friend Shared ReadOnly Property optMode0() As String
        Get
            Return ResourceManager.GetString("optMode0", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property optMode1() As String
        Get
            Return ResourceManager.GetString("optMode1", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Position() As String
        Get
            Return ResourceManager.GetString("Position", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Price_Unit() As String
        Get
            ' Spaces in this key appear as underscores in the property name. The string passed to
            ' GetString must keep the space to match the resource entry.
            Return ResourceManager.GetString("Price Unit", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Quantity() As String
        Get
            Return ResourceManager.GetString("Quantity", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Single_Price() As String
        Get
            ' Like the other properties, this reads the value again on each access, so a Culture
            ' change is reflected immediately.
            Return ResourceManager.GetString("Single Price", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Total_Price() As String
        Get
            Return ResourceManager.GetString("Total Price", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Uses() As String
        Get
            ' For example, with Culture left as Nothing and CurrentUICulture set to French, this
            ' returns the French entry if one exists and the neutral value otherwise.
            Return ResourceManager.GetString("Uses", resourceCulture)
        End Get
    End Property
End Class
